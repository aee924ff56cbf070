Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Model

''' <summary>
''' Stores, validates and reads shop stock audits, each a master row in tblShopStockAudit plus one
''' detail row per product item in tblShopStockAuditDetail, keyed by audit id together with shop id.
''' The public Add, Update and Deleted methods each open their own connection and transaction and
''' pass that transaction to every write and to the UtilityDAL logging calls, so the data rows and
''' their SQL and activity log entries commit or roll back together. The IsValidate methods and
''' AuditValidation run on separate connections and reject a change by throwing an exception with a
''' user-facing message; none of the write methods calls them itself. The GetDetail overloads build
''' fresh count rows with a computed system quantity and zeroed inventory columns, RetrieveRecord
''' reloads the saved counts of one audit, and GetAll lists audits with totals.
''' </summary>
Public Class ShopStockAuditDAL

    ''' <summary>
    ''' Looks up the sale linked to an audit through tblsales, where external_ref_id holds the shop
    ''' id and audit id joined by a dash, so ShopID 3 and PKID 17 match '3-17'. When several rows
    ''' match, the loop keeps the last one read; when none match the result is 0.
    ''' </summary>
    Public Function GetSaleID(ByVal PKID As Integer, ByVal ShopID As Integer) As Integer
        Try
            Dim strSql As String
            Dim dtrResult As SqlDataReader
            Dim SaleID As Integer

            strSql = "Select Sale_Id from tblsales where  external_ref_type in ('Shop Audit') and external_ref_id='" & ShopID & "-" & PKID & "'"

            dtrResult = SqlHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
            Using dtrResult
                If dtrResult.HasRows Then
                    While (dtrResult.Read)
                        SaleID = Convert.ToInt32(dtrResult("Sale_Id"))
                    End While
                Else
                    SaleID = 0
                End If
            End Using

            Return SaleID

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Runs inside the caller's transaction: inserts the master row, reads the new identity into
    ''' objSSA.ShopStockAuditID, then writes the detail rows, which need that id. Moving AddDetail
    ''' before the identity is read would insert details under id 0.
    ''' </summary>
    Private Function Add(ByVal objSSA As Model.ShopStockAudit, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSql As String

            ' The date is formatted with the invariant culture as yyyy-MM-ddTHH:mm:ss so the text
            ' SQL Server parses does not depend on the client culture. Quotes in the comments and
            ' POS code are doubled so they stay inside the string literals, and Comments must not
            ' be Nothing because Trim is called on it.
            strSql = "INSERT INTO tblShopStockAudit (shop_id,shop_stock_audit_no,shop_stock_audit_date,comments,pos_code) " & _
                      "Values (" & _
                              objSSA.ShopID & "," & _
                              objSSA.ShopStockAuditNo & ",'" & _
                              objSSA.ShopStockAuditDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',N'" & _
                              objSSA.Comments.Trim.Replace("'", "''") & "','" & Replace(objSSA.POSCode, "'", "''") & "') Select SCOPE_IDENTITY()"

            ' SELECT SCOPE_IDENTITY() follows the INSERT in the same batch, so the scalar returned
            ' is the identity created by this insert and not one created by a trigger or another
            ' session.
            objSSA.ShopStockAuditID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql))

            'Activity Log
            objSSA.ActivityLog.SQLType = "INSERT"
            objSSA.ActivityLog.TableName = "tblShopStockAudit"
            objSSA.ActivityLog.SQL = strSql
            ' The SQL log entry for the master insert is written before the details, and the
            ' single activity log entry with the audit number is written after them, all on the
            ' same transaction.
            UtilityDAL.BuildSQLLog(objSSA.ActivityLog, trans)
            AddDetail(objSSA, trans)
            'Activity Log
            objSSA.ActivityLog.FormAction = "Save"
            objSSA.ActivityLog.RefType = "Shop Stock Audit No"
            objSSA.ActivityLog.LogRef = objSSA.ShopStockAuditNo
            UtilityDAL.BuildActivityLog(objSSA.ActivityLog, trans)

            Return True
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Inserts every item of StockAuditDetailList under the master's ShopStockAuditID and ShopID,
    ''' logging each statement through the detail's own ActivityLog object. An empty list inserts
    ''' nothing and no error is raised.
    ''' </summary>
    Private Function AddDetail(ByVal objSSA As Model.ShopStockAudit, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSql As String

            For Each objSSAD As Model.ShopStockAuditDetail In objSSA.StockAuditDetailList
                ' Numeric values are concatenated with the current culture's formatting, so a unit
                ' price such as 12.5 keeps its dot only where the culture uses a dot as decimal
                ' separator.
                strSql = "INSERT INTO tblShopStockAuditDetail (shop_stock_audit_id,shop_id,product_item_id,unit_price,system_qty,inv1,inv2,inv3,inv4,total_qty)  " & _
                         "Values (" & _
                                objSSA.ShopStockAuditID & "," & _
                                objSSA.ShopID & "," & _
                                 objSSAD.ProductItemID & "," & _
                                 objSSAD.ProductRate & "," & _
                                 objSSAD.SystemQty & "," & _
                                 objSSAD.Inventory1 & "," & _
                                 objSSAD.Inventory2 & "," & _
                                 objSSAD.Inventory3 & "," & _
                                 objSSAD.Inventory4 & "," & _
                                 objSSAD.TotalQty & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
                objSSAD.ActivityLog.SQLType = "INSERT"
                objSSAD.ActivityLog.TableName = "tblShopStockAuditDetail"
                objSSAD.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objSSAD.ActivityLog, trans)
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Synchronises the stored detail rows with the in-memory list inside the caller's transaction.
    ''' A detail with ShopStockDetailID 0 is treated as new and inserted; any other id updates the
    ''' existing row, matched on detail id, audit id and shop id so a row of another audit cannot be
    ''' changed. Rows the user removed arrive as ids in DeletedIDs and are deleted last.
    ''' </summary>
    Private Function UpdateDetail(ByVal objSSA As Model.ShopStockAudit, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSql As String

            For Each objSSAD As Model.ShopStockAuditDetail In objSSA.StockAuditDetailList
                If objSSAD.ShopStockDetailID = 0 Then
                    strSql = "INSERT INTO tblShopStockAuditDetail (shop_stock_audit_id,shop_id,product_item_id,unit_price,system_qty,inv1,inv2,inv3,inv4,total_qty)  " & _
                             "Values (" & _
                                    objSSA.ShopStockAuditID & "," & _
                                    objSSA.ShopID & "," & _
                                     objSSAD.ProductItemID & "," & _
                                     objSSAD.ProductRate & "," & _
                                     objSSAD.SystemQty & "," & _
                                     objSSAD.Inventory1 & "," & _
                                     objSSAD.Inventory2 & "," & _
                                     objSSAD.Inventory3 & "," & _
                                     objSSAD.Inventory4 & "," & _
                                     objSSAD.TotalQty & ")"

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
                    ' Unlike AddDetail, this loop records its SQL log through the master's
                    ' ActivityLog, setting SQLType to INSERT or UPDATE according to the branch
                    ' just taken.
                    objSSA.ActivityLog.SQLType = "INSERT"
                Else
                    strSql = "UPDATE tblShopStockAuditDetail set system_qty=" & objSSAD.SystemQty & ",unit_price=" & objSSAD.ProductRate & ",inv1=" & objSSAD.Inventory1 & _
                             ",inv2=" & objSSAD.Inventory2 & ",inv3=" & objSSAD.Inventory3 & ",inv4=" & objSSAD.Inventory4 & ",total_qty=" & objSSAD.TotalQty & _
                             " Where shop_stock_audit_detail_id=" & objSSAD.ShopStockDetailID & " And shop_stock_audit_id=" & objSSA.ShopStockAuditID & " And shop_id=" & objSSA.ShopID

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
                    objSSA.ActivityLog.SQLType = "UPDATE"
                End If
                objSSA.ActivityLog.TableName = "tblShopStockAuditDetail"
                objSSA.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objSSA.ActivityLog, trans)
            Next

            ' DeletedIDs is a comma-separated list of detail ids; it is normalised by ToIdList
            ' before being placed inside the IN clause, and the delete is still limited to this
            ' audit and shop.
            If objSSA.DeletedIDs <> String.Empty Then
                strSql = "Delete from tblShopStockAuditDetail Where (shop_stock_audit_detail_id in ( " & ToIdList(objSSA.DeletedIDs) & ")) And shop_stock_audit_id = " & objSSA.ShopStockAuditID & " And shop_id=" & objSSA.ShopID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns a comma-separated id string into a clean list of integers, trimming spaces around each
    ''' entry, so " 12, 15" becomes "12,15". Any entry that is not a whole number, including an
    ''' empty entry as in "12,,15", makes Long.Parse throw, which aborts the caller and, through
    ''' Update, rolls back the whole transaction.
    ''' </summary>
    Private Shared Function ToIdList(ByVal ids As String) As String
        Dim parts As New List(Of String)
        For Each part As String In ids.Split(","c)
            parts.Add(Long.Parse(part.Trim(), Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Returns the stored audit date of the given audit and shop, or today's date at midnight when
    ''' no such row exists. Exit Function inside the Using block still disposes the reader.
    ''' </summary>
    Private Function GetShopAuditDateTime(ByVal AuditID As Integer, ByVal ShopID As Integer) As DateTime
        Dim strSql As String
        Try
            strSql = "Select tblShopStockAudit.shop_stock_audit_date FROM tblShopStockAudit Where shop_stock_audit_id=" & AuditID & " And tblShopStockAudit.shop_id=" & ShopID
            Using dtrResult As SqlDataReader = SqlHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                If dtrResult.HasRows Then
                    dtrResult.Read()
                    GetShopAuditDateTime = dtrResult("shop_stock_audit_date")
                    Exit Function
                End If
                GetShopAuditDateTime = Now.Date
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the POS code stored on the audit's master row; the scalar object is converted
    ''' implicitly to String.
    ''' </summary>
    Private Function GetShopAuditPOSCode(ByVal AuditID As Integer, ByVal ShopID As Integer) As String
        Dim strSql As String
        Try
            strSql = "Select tblShopStockAudit.pos_code FROM tblShopStockAudit Where shop_stock_audit_id=" & AuditID & " And tblShopStockAudit.shop_id=" & ShopID
            GetShopAuditPOSCode = SqlHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Computes the next audit number as the largest stored number plus one across all shops, so 1
    ''' for an empty table and 42 when the highest is 41. The query runs on its own connection,
    ''' outside any save transaction.
    ''' </summary>
    Public Shared Function GetStockAuditNo() As Double
        Try
            Dim strSql As String = "Select (ISNULL(Max(shop_stock_audit_no), 0) + 1) As NextNo from tblShopStockAudit"
            Return CDbl(SqlHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql))
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Entry point for saving a new audit: opens a connection, starts a transaction, and delegates
    ''' to the private Add overload, which does all inserts and logging. Any exception rolls back
    ''' every statement of the save before it is rethrown, and the connection is closed in every
    ''' case.
    ''' </summary>
    Public Function Add(ByVal objSSA As Model.ShopStockAudit) As Boolean
        Dim SQLConn As New SqlConnection(SQLHelper.CON_STR)
        SQLConn.Open()
        Dim trans As SqlTransaction
        trans = SQLConn.BeginTransaction
        Try
            Add(objSSA, trans)
            trans.Commit()
            Return True
        Catch sqlExp As SqlException
            trans.Rollback()
            Throw sqlExp
        Catch exp As Exception
            trans.Rollback()
            Throw exp
        Finally
            SQLConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rejects a new audit dated at or before the shop's most recent closing, taken from the latest
    ''' tblDefShopOpenBalance row of the shop with a non-null closing_balance. For example, a
    ''' closing recorded at 18:00 rejects an audit timed 10:00 on that same day. When the shop has
    ''' no closed balance row the audit is accepted.
    ''' </summary>
    Public Function IsValidateForInsert(ByVal objSSA As Model.ShopStockAudit) As Boolean
        Try
            Dim SQLStr As String
            ' The Shift_Type setting selects which query text is used; the text built in each
            ' branch reads the same columns and applies the same latest-closing condition.
            If Utility.Utility.GetSystemConfigurationValue("Shift_Type") = "Time" Then
                SQLStr = "select " & _
                        "transaction_time as closing_Dated, " & _
                        "Daily_Transaction_Closed, " & _
                        "Cash_difference " & _
                        "from tblDefShopOpenBalance  " & _
                        "where transaction_time=(select max(transaction_time)from tblDefShopOpenBalance  where shop_id = '" & objSSA.ShopID & "' and  closing_balance is not null GROUP BY shop_id) " & _
                        "AND shop_id ='" & objSSA.ShopID & "'"
            Else
                SQLStr = "select " & _
                        "transaction_time as closing_Dated, " & _
                        "Daily_Transaction_Closed, " & _
                        "Cash_difference " & _
                        "from tblDefShopOpenBalance  " & _
                        "where transaction_time=(select max(transaction_time)from tblDefShopOpenBalance  where shop_id = '" & objSSA.ShopID & "' and  closing_balance is not null GROUP BY shop_id) " & _
                        "AND shop_id ='" & objSSA.ShopID & "'"
            End If

            Using dtrResult As SqlDataReader = SqlHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQLStr)
                If dtrResult.HasRows Then
                    dtrResult.Read()
                    ' The comparison includes the time of day on both sides, and the message shows
                    ' the closing date so the user knows the earliest date allowed.
                    If CDate(dtrResult("closing_dated")) >= objSSA.ShopStockAuditDate Then
                        Throw New Exception("Action Failed. Stock Audit date must be greater than the last closing date (" & CDate(dtrResult("closing_dated")) & ").")
                    End If
                End If
            End Using
            Return True
        Catch exp As Exception
            Throw exp
        End Try
    End Function

    ''' <summary>
    ''' Validates an edit twice through CommonDAL.checkTransactionAllowedOrNot: first against the
    ''' audit's stored date and POS code, so an audit that may no longer be touched cannot be
    ''' edited, then against the new values the user entered. Any exception from either check
    ''' propagates to the caller.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objSSA As Model.ShopStockAudit) As Boolean
        Try
            Try
                Dim common As New CommonDAL
                Dim tmpDate As DateTime = objSSA.ShopStockAuditDate
                Dim tmpPOSCode As String = objSSA.POSCode

                'Checking old Transaction is allowed or not

                objSSA.ShopStockAuditDate = GetShopAuditDateTime(objSSA.ShopStockAuditID, objSSA.ShopID)
                ' The stored values are written into objSSA only for the first check and the
                ' user's values are restored afterwards. If the first check throws, the restore
                ' lines are skipped and objSSA keeps the stored date and POS code.
                objSSA.POSCode = GetShopAuditPOSCode(objSSA.ShopStockAuditID, objSSA.ShopID)
                common.checkTransactionAllowedOrNot(objSSA.ShopID, objSSA.POSCode, objSSA.ShopStockAuditDate)
                objSSA.ShopStockAuditDate = tmpDate
                objSSA.POSCode = tmpPOSCode
                'Checking old Transaction is allowed or not


                'Checking new Transaction is allowed or not
                common.checkTransactionAllowedOrNot(objSSA.ShopID, objSSA.POSCode, objSSA.ShopStockAuditDate)
                common = Nothing
                objSSA.ShopStockAuditDate = tmpDate
                objSSA.POSCode = tmpPOSCode
                'Checking new Transaction is allowed or not
            Catch ex As Exception
                Throw ex
            End Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Rejects an audit dated on or before the shop's latest closed physical inventory check. For
    ''' an existing audit, the stored date is also compared, so an audit saved before a check was
    ''' closed cannot be edited afterwards. For example, with a closed check on day D, a new audit
    ''' dated D fails and one dated the day after D passes.
    ''' </summary>
    Public Function AuditValidation(ByRef objSSA As Model.ShopStockAudit) As Boolean
        Dim ToDate As DateTime = DateTime.MinValue
        Dim nowDate As DateTime
        Try
            Dim strSql As String
            nowDate = objSSA.ShopStockAuditDate
            If objSSA.ShopStockAuditID > 0 Then
                'Update Case
                nowDate = GetShopAuditDateTime(objSSA.ShopStockAuditID, objSSA.ShopID)
            End If

            ' ISNULL supplies a fixed early date when the shop has no closed check, so the
            ' comparison below passes for any real audit date; only rows with Status 'Close'
            ' count.
            strSql = "Select ISNULL(Max(Check_Date),'01/01/1900') As Check_Date from tblPhysicalInventoryChecks WHERE Shop_ID=" & objSSA.ShopID & " And Status = 'Close'"

            ToDate = CDate(SqlHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql))
            If Not IsNothing(ToDate.Date) Then
                If ToDate.Date >= objSSA.ShopStockAuditDate.Date Or ToDate >= nowDate.Date Then
                    Throw New Exception("Action Failed. Stock Audit date must be greater than the last Physical Audit date (" & ToDate & ").")
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Saves an edited audit in one transaction: the master row's date, comments and POS code are
    ''' updated, then UpdateDetail inserts, updates and deletes detail rows, then the master SQL log
    ''' and the activity log are written. The audit number and shop are not changed here. Any
    ''' failure rolls back all of it and the connection is always closed.
    ''' </summary>
    Public Function Update(ByVal objSSA As Model.ShopStockAudit) As Boolean
        Dim SQLconn As New SqlConnection(SQLHelper.CON_STR)
        SQLconn.Open()
        Dim trans As SqlTransaction
        Dim strSql As String
        trans = SQLconn.BeginTransaction
        Try
            ' The master row is matched on both audit id and shop id, the same composite key used
            ' by every detail statement.
            strSql = "Update tblShopStockAudit Set shop_stock_audit_date='" & objSSA.ShopStockAuditDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',comments=N'" & objSSA.Comments.Trim.Replace("'", "''") & "',pos_code='" & Replace(objSSA.POSCode, "'", "''") & _
                     "' Where shop_stock_audit_id=" & objSSA.ShopStockAuditID & " And shop_id=" & objSSA.ShopID

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)
            UpdateDetail(objSSA, trans)
            'Activity Log
            objSSA.ActivityLog.SQLType = "UPDATE"
            objSSA.ActivityLog.TableName = "tblShopStockAudit"
            objSSA.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objSSA.ActivityLog, trans)
            'Activity Log
            objSSA.ActivityLog.FormAction = "Update"
            objSSA.ActivityLog.RefType = "Shop Stock Audit No"
            objSSA.ActivityLog.LogRef = objSSA.ShopStockAuditNo
            UtilityDAL.BuildActivityLog(objSSA.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch sqlExp As SqlException
            trans.Rollback()
            Throw sqlExp
        Catch exp As Exception
            trans.Rollback()
            Throw exp
        Finally
            SQLconn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Loads the stored date and POS code into objSSA and checks them with
    ''' CommonDAL.checkTransactionAllowedOrNot, so a delete is judged by what was saved rather than
    ''' what the form shows. The stored values remain on objSSA after the call whether or not the
    ''' check passes.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objSSA As Model.ShopStockAudit) As Boolean
        Try
            Try
                'Get Shop Audit DateTime
                objSSA.ShopStockAuditDate = GetShopAuditDateTime(objSSA.ShopStockAuditID, objSSA.ShopID)
                'Get Shop Audit POS Code
                objSSA.POSCode = GetShopAuditPOSCode(objSSA.ShopStockAuditID, objSSA.ShopID)
                'Checking new Transaction is allowed or not
                Dim common As New CommonDAL
                common.checkTransactionAllowedOrNot(objSSA.ShopID, objSSA.POSCode, objSSA.ShopStockAuditDate)
                common = Nothing
                'Checking new Transaction is allowed or not

            Catch ex As Exception
                Throw ex
            End Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes an audit in one transaction, removing the detail rows before the master row and
    ''' logging each delete plus one activity log entry with the audit number. A failure at any step
    ''' rolls back both deletes.
    ''' </summary>
    Public Function Deleted(ByVal objSSA As Model.ShopStockAudit) As Boolean

        Dim SQLConn As New SqlConnection(SQLHelper.CON_STR)
        SQLConn.Open()
        Dim trans As SqlTransaction
        trans = SQLConn.BeginTransaction
        Try
            Dim Qstr As String

            'Detail Delete
            Qstr = "DELETE FROM tblShopStockAuditDetail WHERE shop_stock_audit_id=" & objSSA.ShopStockAuditID & " And shop_id=" & objSSA.ShopID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, Qstr)
            'Activity Log
            objSSA.ActivityLog.SQLType = "DELETE"
            objSSA.ActivityLog.TableName = "tblShopStockAuditDetail"
            objSSA.ActivityLog.SQL = Qstr
            UtilityDAL.BuildSQLLog(objSSA.ActivityLog, trans)

            'Master Delete
            Qstr = "DELETE FROM tblShopStockAudit WHERE shop_stock_audit_id=" & objSSA.ShopStockAuditID & " And shop_id=" & objSSA.ShopID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, Qstr)
            'Activity Log
            objSSA.ActivityLog.SQLType = "DELETE"
            objSSA.ActivityLog.TableName = "tblShopStockAudit"
            objSSA.ActivityLog.SQL = Qstr
            UtilityDAL.BuildSQLLog(objSSA.ActivityLog, trans)
            'Activity Log
            objSSA.ActivityLog.FormAction = "Delete"
            objSSA.ActivityLog.RefType = "Shop Stock Audit No."
            objSSA.ActivityLog.LogRef = objSSA.ShopStockAuditNo
            UtilityDAL.BuildActivityLog(objSSA.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch SqlExp As SqlException
            trans.Rollback()
            Throw SqlExp
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            SQLConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds one count row for a single product item in the shop with the current price. System
    ''' Qty is total quantity transferred into the shop minus total quantity sold there, each
    ''' treated as 0 when missing; with 10 transferred and 4 sold it is 6, Difference is -6 and
    ''' Difference Value is -6 times the price, since counts start at zero. The inner joins return
    ''' no row when the item lacks a size, a colour or a price row with no end date.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal Product_Item_ID As Integer, Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "Select TOP 100 PERCENT 0 As ShopAuditDetailID,tblProductItem.Product_Item_ID AS [Product Item ID],"


            ' The product_code_only setting decides the Product Code column: when it reads FALSE
            ' the code is product number, size code and colour code joined by dashes, otherwise
            ' just the product number.
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                strSql = strSql & " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],"
            Else
                strSql = strSql & " tblDefProducts.Product_number AS [Product Code],"
            End If

            strSql = strSql & "tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblDefProductPrice.product_price AS [Product Rate],ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0) As [System Qty],0 As [Inv1],0 As [Inv2],0 As [Inv3],0 As [Inv4],0 As [Total Qty],-(ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0)) As [Difference],-(ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0))*tblDefProductPrice.product_price As [Difference Value] " & _
                            "FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                            "tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN " & _
                            "tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id LEFT OUTER JOIN "

            ' Both subqueries are restricted to this product item and shop before grouping, so
            ' only this item's movements are summed; the left joins keep the item when it has no
            ' transfers or no sales.
            strSql = strSql & "(SELECT wtd.product_item_id,ISNULL(SUM(wtd.transfer_Qty),0) AS TQ FROM tblWarehouseTransfer wt INNER JOIN tblWarehouseTransferDetail wtd ON wt.warehouse_Transfer_id = wtd.warehouse_Transfer_id And wt.shop_id = wtd.shop_id WHERE product_item_id=" & Product_Item_ID & _
                                              " And wt.shop_id=" & ShopID & _
                                              " GROUP BY wtd.product_item_id) Transfer ON tblProductItem.product_item_id = Transfer.product_item_id LEFT OUTER JOIN "

            strSql = strSql & "(SELECT tblSalesLineItems.Product_Item_ID,ISNULL(SUM(tblSalesLineItems.qty),0) AS SQ FROM  tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id Where product_item_id=" & Product_Item_ID & _
                              " And tblSales.shop_id=" & ShopID & _
                              " GROUP BY tblSalesLineItems.Product_Item_ID) Sale ON tblProductItem.product_item_id = Sale.product_item_id "

            strSql = strSql & " Where (tblDefProductPrice.end_date IS NULL) And tblProductItem.Product_Item_ID = " & Product_Item_ID & _
                                " ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_code, tblDefSizes.field_code"

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        Catch sqlException As SqlException
            Throw sqlException
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same row layout and quantity rules as the single-item overload, but for every product item
    ''' that satisfies strCondition, with transfers and sales summed per item for the whole shop.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal strCondition As String) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "Select TOP 100 PERCENT 0 As ShopAuditDetailID,tblProductItem.Product_Item_ID AS [Product Item ID],"

            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                strSql = strSql & " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],"
            Else
                strSql = strSql & " tblDefProducts.Product_number AS [Product Code],"
            End If


            strSql = strSql & "tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblDefProductPrice.product_price AS [Product Rate],ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0) As [System Qty],0 As [Inv1],0 As [Inv2],0 As [Inv3],0 As [Inv4],0 As [Total Qty],-(ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0)) As [Difference],-(ISNULL(Transfer.TQ,0)-ISNULL(Sale.SQ,0))*tblDefProductPrice.product_price As [Difference Value] " & _
                            "FROM tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                            "tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN " & _
                            "tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id LEFT OUTER JOIN "

            strSql = strSql & "(SELECT wtd.product_item_id,ISNULL(SUM(wtd.transfer_Qty),0) AS TQ FROM tblWarehouseTransfer wt INNER JOIN tblWarehouseTransferDetail wtd ON wt.warehouse_Transfer_id = wtd.warehouse_Transfer_id And wt.shop_id = wtd.shop_id WHERE wt.shop_id=" & ShopID & " GROUP BY wtd.product_item_id) Transfer ON tblProductItem.product_item_id = Transfer.product_item_id LEFT OUTER JOIN "

            strSql = strSql & "(SELECT tblSalesLineItems.Product_Item_ID,ISNULL(SUM(tblSalesLineItems.qty),0) AS SQ FROM  tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id Where tblSales.shop_id=" & ShopID & " GROUP BY tblSalesLineItems.Product_Item_ID) Sale ON tblProductItem.product_item_id = Sale.product_item_id "

            ' strCondition is inserted directly after WHERE and followed by And, so it must be a
            ' complete, non-empty SQL condition; an empty string would leave the clause as "Where
            ' And" and the query would fail.
            strSql = strSql & " Where " & strCondition & " And tblDefProductPrice.end_date IS NULL ORDER BY tblDefProducts.Product_number,tblDefCombinitions.field_code,tblDefSizes.field_code"


            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        Catch sqlException As SqlException
            Throw sqlException
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists audits with per-audit totals. strCondition is placed after the joins and before GROUP
    ''' BY, so it must be empty or begin with WHERE. The left join to details keeps audits that have
    ''' no detail rows, which then show null totals.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim strSql As String
        Dim da As SqlDataAdapter
        ' Convert(Numeric, ...) with no precision uses SQL Server's default scale of 0, so Total
        ' Qty and Total Value are rounded to whole numbers; Total Value sums quantity times unit
        ' price row by row.
        strSql = "SELECT SSA.shop_id,'[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name As Shop,SSA.shop_stock_audit_ID AS [Audit ID],SSA.shop_stock_audit_Date As [Audit Date],SSA.shop_stock_audit_no AS [Audit No]," & _
                 "Convert(Numeric,SUM(SSAd.total_qty)) AS [Total Qty],Convert(Numeric,SUM(SSAd.total_qty*SSAd.unit_Price)) AS [Total Value],SSA.comments [Comments] " & _
                 "FROM tblShopStockAudit SSA Left JOIN tblShopStockAuditDetail SSAd ON SSA.shop_stock_audit_id = SSAd.shop_stock_audit_id " & _
                 "And SSA.shop_id = SSAd.shop_id Left JOIN tblDefShops ON SSA.shop_id = tblDefShops.shop_id " & strCondition & _
                 " GROUP BY SSA.shop_id,SSA.shop_stock_audit_id,SSA.shop_stock_audit_date,SSA.shop_stock_audit_no,'[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name,SSA.comments " & _
                 "ORDER BY  '[' + tblDefShops.shop_code + ']' + tblDefShops.shop_name,SSA.shop_stock_audit_id,SSA.shop_stock_audit_date"
        Try
            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        Catch sqlException As SqlException
            Throw sqlException
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reloads the saved detail rows of one audit, with TransferID matched against
    ''' shop_stock_audit_id and ShopID against shop_id, joined to current product descriptions and
    ''' ordered by colour name. Difference is total minus system quantity, so 8 counted against 6
    ''' expected gives 2, and with a unit price of 50 the Difference Value is 100.
    ''' </summary>
    Public Function RetrieveRecord(ByVal TransferID As Integer, ByVal ShopID As Integer) As DataTable
        Dim Dt As DataTable
        Dim daManagement As SqlDataAdapter

        Try
            Dim strSql As String
            ' The numeric scales come from Utility.Utility.gintAmountRound for money columns and
            ' gintQtyRound for quantity columns, so the displayed decimals follow those settings.
            strSql = "SELECT  TOP 100 PERCENT tblValues.shop_stock_audit_detail_id [AuditDetailID],tblDetail.Product_Item_ID [Product Item ID],tblDetail.ProductCode [Product Code]," & _
                     "tblDetail.ProductName [Product Name],tblDetail.ProductSize [Size],tblDetail.Combinition [Color]," & _
                     "Convert(Numeric(18," & Utility.Utility.gintAmountRound & "),tblValues.unit_price) [Product Rate],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.system_qty) [System Qty]," & _
                     "Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.inv1) [Inv1],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.inv2) [Inv2]," & _
                     "Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.Inv3) [Inv3],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.inv4) [Inv4]," & _
                     "Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.total_qty) [Total Qty],Convert(Numeric(18," & Utility.Utility.gintQtyRound & "), tblValues.total_qty-tblValues.system_qty) [Difference]," & _
                     "Convert(Numeric(18," & Utility.Utility.gintAmountRound & "),tblValues.unit_price*(tblValues.total_qty-tblValues.system_qty)) [Difference Value] " & _
                    "FROM "
            strSql = strSql & "(SELECT .tblProductItem.Product_Item_ID,"
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                strSql = strSql & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS ProductCode,"
            Else
                strSql = strSql & " dbo.tblDefProducts.Product_number AS ProductCode,"
            End If

            ' The product subquery keeps only price rows with no end date, and the inner join
            ' below drops any saved detail whose product item has no such row.
            strSql = strSql & " dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize," & _
                              "dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code," & _
                              "dbo.tblDefProductPrice.product_price FROM dbo.tblDefProducts LEFT JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id =" & _
                              " dbo.tblProductItem.Product_ID LEFT JOIN dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN" & _
                              " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN dbo.tblDefProductPrice" & _
                              " ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
                              " WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail "

            ' The saved values come from the audit's own rows, including the unit price stored at
            ' save time, rather than the product's current price.
            strSql = strSql & " INNER JOIN (SELECT  sad.shop_stock_audit_detail_id,product_item_id,sad.unit_price,system_qty,inv1,inv2,inv3,inv4,total_qty" & _
                              " FROM tblShopStockAudit sa,tblShopStockAuditDetail sad WHERE (sa.shop_stock_audit_id=" & TransferID & " And sa.shop_id=" & ShopID & ")" & _
                              " AND sa.shop_stock_audit_id = sad.shop_stock_audit_id And sa.shop_id = sad.shop_id) tblValues ON tblDetail.Product_Item_ID = tblValues.product_item_id" & _
                              " ORDER BY tblDetail.Combinition"

            daManagement = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dt = New DataTable
            daManagement.Fill(Dt)
            Return Dt
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
            daManagement = Nothing
        End Try
    End Function

End Class
