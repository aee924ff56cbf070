Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.DataTable
Imports System.Windows.Forms
Imports Utility
Imports Utility.Utility

''' <summary>
''' Reads and writes shop physical audits: a header row in tblPhysicalInventoryChecks, whose status
''' is 'Open' or 'Close', and item rows in tblPhysicalInventoryItems keyed by pcheck_id and shop_id.
''' Add saves a new audit or continues the shop's open one inside a single transaction, and when
''' ImplementPhysicalAudit is set it hands that same transaction to ImplementPhysicalAudit.
''' ImplementPhysicalAudit pushes the physical counts into tblShopProductInventory, records wastage
''' through UpdateShopWastage and closes the shop's checks. The fields CurrentPhysicalAuditID and
''' dtPrices are filled by Add and read later by ImplementPhysicalAudit, so Add must run first on
''' the same instance. IsValidateForSave and IsValidForImplementation are checks run before a save,
''' and the Get methods build DataTables for the audit grid and for stock reports.
''' </summary>
Public Class PhysicalAuditDAL

    Dim frmPrgBar As frmProgressBar_Dynamic
    ''' <summary>
    ''' Id of the header inserted by Add for a brand-new audit. ImplementPhysicalAudit prefers it
    ''' over the model's PCheckID whenever it is non-zero. Nothing resets it between calls, so an
    ''' instance that created an audit keeps that id for any later call.
    ''' </summary>
    Dim CurrentPhysicalAuditID As Long = 0
    ''' <summary>
    ''' Current retail and average cost price per Product_Item_ID, loaded by Add inside its
    ''' transaction and given a primary key so Rows.Find works. ImplementPhysicalAudit also reads
    ''' it, so it is Nothing until Add has run on this instance.
    ''' </summary>
    Dim dtPrices As DataTable
    ''' <summary>
    ''' Holds the row from the most recent dtPrices lookup; Add and ImplementPhysicalAudit both
    ''' overwrite it before each use.
    ''' </summary>
    Dim drPrice As DataRow

#Region " add, update, delete and get "

    ''' <summary>
    ''' Throws when the shop already has a closed audit dated on or after the requested check date,
    ''' putting the date of the first matching row in the message; otherwise returns True. It never
    ''' returns False, so callers detect a rejection by catching the exception.
    ''' </summary>
    Function IsValidateForSave(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

        Try
            Dim strSql As String

            Dim varPhysicalDate As Object

            ' The requested date is formatted to the day only, so it compares as midnight: a
            ' closed audit at 15:00 on day D blocks a save dated D, and a save dated D+1 passes
            ' unless a closed audit exists on D+1 or later.
            strSql = "Select check_date from tblPhysicalInventoryChecks " _
                         & " WHERE Status = 'Close' and Shop_id = " & objPhysicalInventoryChecks.ShopID _
                         & " AND  convert(datetime, check_date, 107)" _
                         & " >= convert(datetime,'" & Format(objPhysicalInventoryChecks.CheckDate, "dd-MMM-yyyy") & "',107)"

            ' Runs on its own connection outside any transaction, so it sees only data that is
            ' already committed.
            varPhysicalDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql)

            ' A Nothing result means no qualifying closed audit exists. Any returned value, even
            ' one from a row whose date converts oddly, blocks the save.
            If Not IsNothing(varPhysicalDate) Then
                Throw New Exception("Physical Audit  Date must be greater than last physical date (" & CDate(varPhysicalDate).Date & ")")
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the audit may be implemented, and False after storing the blocking tblStrs
    ''' rows in STRsCollection. The scan window runs from the shop's last closed audit, or
    ''' BUSINESS_START_DATE when none exists, up to the check date. When ImplementPhysicalAudit is
    ''' set, a closed audit already on the same date makes it throw instead of returning.
    ''' </summary>
    Function IsValidForImplementation(ByRef objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

        Dim dataAdaptor As SqlClient.SqlDataAdapter
        Try
            Dim strtSTRDate As Date

            'To set date from which STRs need to be checked for a particular shop,
            'check whether any PhysicalInventoryChecks is already implemented;
            'in this case the date from which STRs need to be checked is the last
            'PhysicalInventoryChecks date.
            'If no PhysicalInventoryChecks is implemented earlier then STRs from the first date of business
            'have to be checked.

            Try


                Dim varLastCheckDate As Object
                Dim sqlStr As String
                Dim i As Integer = 0

                Dim dtStrs As New DataTable


                ' The duplicate-date check runs only when the caller asks to implement. A plain
                ' save skips it and goes straight to the tblStrs scan.
                If objPhysicalInventoryChecks.ImplementPhysicalAudit Then
                    ' The check date is formatted to the minute with no seconds, so the equality
                    ' matches only a closed audit stored at that exact minute with zero seconds.
                    ' For example, a stored 14:05:30 does not equal a requested 14:05.
                    sqlStr = "SELECT COUNT(*) " _
                             & "FROM tblPhysicalInventoryChecks  " _
                             & "WHERE Shop_id = " & objPhysicalInventoryChecks.ShopID _
                             & " AND Status = 'Close' " _
                             & "AND check_date = CONVERT(DATETIME, '" & Format(objPhysicalInventoryChecks.CheckDate, "dd-MMM-yyyy hh:m tt") & "',108)"

                    ' The COUNT result comes back as an Object and is narrowed to Integer
                    ' implicitly; any count above zero rejects the implementation.
                    i = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr)

                    If i > 0 Then
                        Throw New Exception("Physical Audit can be implemented only once for a single date")
                    End If
                End If

                ' MAX always returns exactly one row, which is NULL when the shop has no closed
                ' audit, so the result below is tested with IsDBNull rather than for Nothing.
                sqlStr = "SELECT MAX(Check_Date) AS Check_Date " _
                         & "FROM tblPhysicalInventoryChecks  " _
                         & "WHERE Shop_ID = " & objPhysicalInventoryChecks.ShopID _
                         & " AND Status = 'Close'"

                varLastCheckDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr)

                If IsDBNull(varLastCheckDate) Then
                    ' With no earlier closed audit, the window starts at the configured business
                    ' start date. That setting must convert to a Date, or the implicit conversion
                    ' throws and the exception propagates.
                    strtSTRDate = GetSystemConfigurationValue("BUSINESS_START_DATE")
                Else
                    strtSTRDate = varLastCheckDate
                End If


                'If StrDate is previous  to PhysicalInventoryChecks date, and dispatch
                'status is present from strtSTRDate to PhysicalInventoryChecks date
                sqlStr = "SELECT str_number, dispatch_status, receive_status, str_status " _
                         & "FROM tblStrs  " _
                         & "WHERE dispatch_shop_id = " & objPhysicalInventoryChecks.ShopID _
                         & " AND dispatch_status IN ('Dispatched', 'In Process', 'Inventory Update')  " _
                         & "AND str_status IN ('Open', 'Adjustment', 'Inventory Update')  " _
                         & "AND dispatch_date BETWEEN CONVERT(DATETIME, '" _
                         & Format(strtSTRDate, "dd-MMM-yyyy hh:m tt") & "', 108)  AND CONVERT(DATETIME, '" _
                         & Format(objPhysicalInventoryChecks.CheckDate, "dd-MMM-yyyy hh:m tt") & "', 108)"

                ' The adapter opens its own connection from the connection string and runs outside
                ' any transaction.
                dataAdaptor = New SqlClient.SqlDataAdapter(sqlStr, SQLHelper.CON_STR)
                dataAdaptor.Fill(dtStrs)
                ' An empty result means nothing is in progress for the window, so the audit can go
                ' ahead.
                If dtStrs.Rows.Count = 0 Then
                    IsValidForImplementation = True
                    Exit Function
                Else
                    ' The blocking rows are handed back on the model so the caller can show them;
                    ' the objects in STRsCollection are str_number, dispatch_status,
                    ' receive_status and str_status.
                    objPhysicalInventoryChecks.STRsCollection = dtStrs
                    IsValidForImplementation = False
                    Exit Function
                End If

            Catch ex As System.Exception
                Throw ex
            End Try

        Finally
            dataAdaptor = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Saves the shop's audit in one transaction. If the shop already has an open audit, this call
    ''' continues it: AddNewRecord is False, PCheckID comes from the database and the ids in
    ''' PhyCheckIdsList are deleted first. Otherwise a header is inserted, DetailTable is
    ''' bulk-copied as the items and prices are stamped on them. For a continued audit, each
    ''' PhysicalInvItemsList entry is then applied by its Flag. The optional implementation runs
    ''' last, and everything commits together or rolls back and is rethrown.
    ''' </summary>
    Function Add(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

        ' The connection is opened and the transaction started before the Try, so a failure to
        ' connect propagates at once and no rollback is attempted.
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim frmPrgBar As frmProgressBar_Dynamic
        Dim tran As SqlTransaction = conn.BeginTransaction

        ' DataLogEntery chooses how ids are made. When it is False, the database generates them
        ' and SCOPE_IDENTITY reads them back. When it is True, they come from DALReports.GetMaxID
        ' and are written explicitly. A missing or non-Boolean setting leaves it False because the
        ' conversion error is swallowed.
        Dim DataLogEntery As Boolean = False
        Try
            DataLogEntery = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception

        End Try

        Try
            Dim strSql As String
            Dim dtPCheckID As DataTable
            Dim AddNewRecord As Boolean

            ' Picks the shop's open header with the highest pcheck_id. An empty result means no
            ' audit is open, so a new header will be created further down.
            strSql = "select pcheck_id, status from tblPhysicalInventoryChecks " _
                 & "  where pcheck_id =(select max(pcheck_id) as pCheckID " _
                 & " From tblPhysicalInventoryChecks  where shop_id = " & objPhysicalInventoryChecks.ShopID _
                         & " and status = 'Open' )"

            ' Runs on the transaction so that this read shares the transaction used by the later
            ' writes.
            dtPCheckID = New DALReports().GetDataTable(strSql, tran, CommandType.Text)
            If dtPCheckID.Rows.Count > 0 Then
                AddNewRecord = False
                objPhysicalInventoryChecks.PCheckID = CInt(dtPCheckID.Rows(0)("pcheck_id"))
                ' An empty PhyCheckIdsList keeps every item already saved. A non-empty list holds
                ' comma-separated pcheck_items_id values that the user removed from the grid.
                If objPhysicalInventoryChecks.PhyCheckIdsList.ToString = "" Then
                    'Dont delete the existing product items
                Else
                    ' The list is pasted into IN (...) as text; for example "12,15" deletes
                    ' exactly those two item rows of this audit for this shop.
                    strSql = "DELETE FROM tblPhysicalInventoryItems " _
                             & " WHERE shop_id = " & objPhysicalInventoryChecks.ShopID _
                             & " AND pcheck_id = " & objPhysicalInventoryChecks.PCheckID _
                             & " AND pcheck_items_id IN (" & objPhysicalInventoryChecks.PhyCheckIdsList & ")"

                    'To delete those deleted Items from audit
                    SQLHelper.ExecuteScaler(tran, CommandType.Text, strSql)

                    ' ActivityLog serves as a scratch record. SQLType, TableName and SQL are
                    ' overwritten before every BuildSQLLog call, so each log call must follow its
                    ' own three assignments, or it records the previous statement.
                    objPhysicalInventoryChecks.ActivityLog.SQLType = "DELETE"
                    objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryItems"
                    objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                End If
            Else
                AddNewRecord = True
                ' PCheckID 0 marks the new-audit path below. The later "PCheckID > 0" block
                ' therefore runs only for a continued audit, because the new-audit path never
                ' changes this value.
                objPhysicalInventoryChecks.PCheckID = 0
            End If

            ' The price list is limited to rows with no end_date, so each item gets its current
            ' retail price and average cost, with 0 in place of NULL.
            strSql = " SELECT Isnull(tblDefProductPrice.product_price,0) as Product_Price, Isnull(tblProductItem.[Avg_Cost_Price],0) As cost_price , tblProductItem.Product_Item_ID " & _
                     " FROM tblProductItem INNER JOIN tblDefProductPrice ON tblProductItem.product_item_id = tblDefProductPrice.product_item_id " & _
                     " WHERE(tblDefProductPrice.end_date Is NULL) "

            ' The price list is stored in the field rather than a local because
            ' ImplementPhysicalAudit looks up prices for the rows it adds.
            dtPrices = New DALReports().GetDataTable(strSql, tran, CommandType.Text)
            ' Passing True makes Product_Item_ID the primary key, which Rows.Find needs.
            Dim strconst As New UniqueConstraint("Item_ID", dtPrices.Columns("Product_Item_ID"), True)
            ' If two current price rows share a Product_Item_ID, the constraint cannot be added
            ' and the error is ignored. The table is then left without the primary key that the
            ' later Rows.Find calls use.
            Try
                dtPrices.Constraints.Add(strconst)
            Catch ex As Exception
            End Try

            ' New audit: header insert, bulk copy of DetailTable, then a price update. The
            ' progress form is sized 5 and this branch advances its PB value five times, once per
            ' stage, so a new stage needs a larger size.
            If objPhysicalInventoryChecks.PCheckID = 0 Then
                'the PhysicalInventoryChecks has not been added either in tblPhysicalInventoryChecks
                'OR the records have not been closed in tblPhysicalInventoryItems
                frmPrgBar = ShowProgressBar_Dynamic("frmPhysicalAudit", 5, "Saving data in table")

                ' DoEvents lets the progress form repaint during the long synchronous work, and it
                ' is repeated before every progress step.
                Application.DoEvents()

                'CALL PROGRESS BAR
                frmPrgBar.PB.Value += 1
                ' The two insert forms produce the header id differently. With logging off, the
                ' INSERT and SELECT SCOPE_IDENTITY() go in one batch, so the id of the row just
                ' inserted comes back as the scalar. With logging on, the id is fetched first and
                ' written into pcheck_id.
                If Not DataLogEntery Then
                    ' The check date keeps its time of day on a 12-hour clock with AM/PM, and the
                    ' status always starts as 'Open'.
                    strSql = "INSERT INTO tblPhysicalInventoryChecks(shop_id, check_date, status, user_id) " _
                                & " VALUES(" & objPhysicalInventoryChecks.ShopID & ", " _
                                & "'" & Format(objPhysicalInventoryChecks.CheckDate, "yyyy-MM-dd hh:mm:ss tt") & "', " _
                                & "'" & "Open" & "', " _
                                & objPhysicalInventoryChecks.UserID & ") " _
                               & "SELECT SCOPE_IDENTITY()"
                    ' SCOPE_IDENTITY comes back as a numeric Object, so it is converted to Int32
                    ' before it is stored in the Long field.
                    CurrentPhysicalAuditID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSql))
                Else
                    ' Whatever GetMaxID returns for this table, column and shop becomes the new
                    ' pcheck_id as is, with no adjustment here.
                    CurrentPhysicalAuditID = New DALReports().GetMaxID("tblPhysicalInventoryChecks", "pcheck_id", objPhysicalInventoryChecks.ShopID, tran)
                    strSql = "INSERT INTO tblPhysicalInventoryChecks(pcheck_id , shop_id, check_date, status, user_id) " _
                                & " VALUES(" & CurrentPhysicalAuditID & "  , " & objPhysicalInventoryChecks.ShopID & ", " _
                                & "'" & Format(objPhysicalInventoryChecks.CheckDate, "yyyy-MM-dd hh:mm:ss tt") & "', " _
                                & "'" & "Open" & "', " _
                                & objPhysicalInventoryChecks.UserID & ") "
                    SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)
                End If

                ' Whichever insert form ran, its text is the one that is logged.
                objPhysicalInventoryChecks.ActivityLog.SQLType = "INSERT"
                objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryChecks"
                objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)


                Application.DoEvents()
                'CALL PROGRESS BAR
                frmPrgBar.PB.Value += 1

                ' The third argument of Columns.Add is an expression, so with ShopID 7 every row
                ' computes Shop_ID = 7 without being edited.
                If Not objPhysicalInventoryChecks.DetailTable.Columns.Contains("Shop_ID") Then
                    objPhysicalInventoryChecks.DetailTable.Columns.Add("Shop_ID", GetType(Integer), objPhysicalInventoryChecks.ShopID)
                End If
                ' The constant expression "1" makes every user-entered row carry Display_Item 1.
                ' The rows that ImplementPhysicalAudit adds carry 0 instead.
                If Not objPhysicalInventoryChecks.DetailTable.Columns.Contains("Display_Item") Then
                    objPhysicalInventoryChecks.DetailTable.Columns.Add("Display_Item", GetType(Integer), "1")
                End If

                ' Turning pcheck_id into an expression column gives every detail row the new
                ' header id; for example, id 42 makes every row read pcheck_id 42.
                objPhysicalInventoryChecks.DetailTable.Columns("pcheck_id").Expression = CurrentPhysicalAuditID
                ' With logging on, the rows are merged into a clone that has an extra AutoID
                ' column. That column is auto-incremented from GetMaxID's value in steps of 1 and
                ' is later mapped to pcheck_items_id.
                If DataLogEntery = True Then
                    Dim dtPhysicalAudit As DataTable = objPhysicalInventoryChecks.DetailTable.Clone

                    Dim MaxID As Integer = New DALReports().GetMaxID("tblPhysicalInventoryItems", "pcheck_items_id", objPhysicalInventoryChecks.ShopID, tran)

                    Dim col As New Data.DataColumn
                    col.ColumnName = "AutoID"
                    col.DataType = GetType(Integer)
                    col.AutoIncrement = True
                    col.AutoIncrementSeed = MaxID
                    col.AutoIncrementStep = 1
                    dtPhysicalAudit.Columns.Add(col)

                    ' preserveChanges True and AddWithKey copy the detail rows and any key
                    ' information into the clone that has the AutoID column.
                    dtPhysicalAudit.Merge(objPhysicalInventoryChecks.DetailTable, True, MissingSchemaAction.AddWithKey)

                    ' The caller's model now holds the clone with AutoID, so code that reads
                    ' DetailTable after this call sees the extra column.
                    objPhysicalInventoryChecks.DetailTable = dtPhysicalAudit

                End If

                ' The bulk copy uses the same connection and transaction, so its rows roll back
                ' with everything else. FireTriggers makes insert triggers on the target table
                ' run, which a bulk copy does not do otherwise.
                Dim bulkCopy As New SqlClient.SqlBulkCopy(conn, SqlClient.SqlBulkCopyOptions.FireTriggers, tran)

                If DataLogEntery Then
                    bulkCopy.ColumnMappings.Add("AutoID", "pcheck_items_id")
                End If
                ' Source names are DetailTable column names and destination names are
                ' tblPhysicalInventoryItems columns. Renaming a grid column means updating this
                ' mapping and the matching ones in the other two bulk copies.
                bulkCopy.ColumnMappings.Add("pcheck_id", "pcheck_id")
                bulkCopy.ColumnMappings.Add("shop_id", "shop_id")
                bulkCopy.ColumnMappings.Add("Product_Item_ID", "Product_Item_ID")
                bulkCopy.ColumnMappings.Add("[System Qty]", "System_Quantity")
                bulkCopy.ColumnMappings.Add("[Physical Qty]", "Physical_Quantity")
                bulkCopy.ColumnMappings.Add("[Charge To]", "charged_to")
                bulkCopy.ColumnMappings.Add("Remarks", "comments")
                bulkCopy.ColumnMappings.Add("Display_Item", "Display_Item")

                Application.DoEvents()
                'CALL PROGRESS BAR
                frmPrgBar.PB.Value += 1

                bulkCopy.DestinationTableName = "tblPhysicalInventoryItems"

                Try
                    ' BulkCopyTimeout is in seconds. A BatchSize of 1 sends each row as its own
                    ' batch, and because the copy is enlisted in the outer transaction, all
                    ' batches still commit or roll back together.
                    bulkCopy.BulkCopyTimeout = 90000
                    bulkCopy.BatchSize = 1
                    bulkCopy.WriteToServer(objPhysicalInventoryChecks.DetailTable)
                Catch ex As Exception
                    Throw ex
                Finally
                    ' Close runs even when WriteToServer fails, and the error is then passed on so
                    ' the outer Catch rolls the transaction back.
                    bulkCopy.Close()
                End Try

                Application.DoEvents()
                'CALL PROGRESS BAR
                frmPrgBar.PB.Value += 1

                ' DetailTable carries no price columns, so after the copy the prices are filled in
                ' by joining on the current price row. An item with no open-ended price row is
                ' skipped by the inner join and keeps the column defaults.
                strSql = " UPDATE    tblPhysicalInventoryItems " & _
                         " SET              Product_price = ISNULL(tblDefProductPrice.product_price, 0), cost_price = ISNULL(tblProductItem.Avg_Cost_Price, 0) " & _
                         " FROM         tblProductItem INNER JOIN " & _
                         "                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN " & _
                         "                      tblPhysicalInventoryItems ON tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID " & _
                         " WHERE     (tblDefProductPrice.end_date IS NULL) and tblPhysicalInventoryItems.pcheck_id = " & CurrentPhysicalAuditID & " and tblPhysicalInventoryItems.shop_id = " & objPhysicalInventoryChecks.ShopID


                SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                objPhysicalInventoryChecks.ActivityLog.SQLType = "UPDATE"
                objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryItems"
                objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                Application.DoEvents()
                'CALL PROGRESS BAR
                frmPrgBar.PB.Value += 1
                frmPrgBar.Close()
            ElseIf objPhysicalInventoryChecks.PCheckID > 0 Then
                strSql = "UPDATE tblPhysicalInventoryChecks SET " _
                            & " check_date = '" & Format(objPhysicalInventoryChecks.CheckDate, "yyyy-MM-dd hh:mm:ss tt") & "', " _
                            & " user_id = " & objPhysicalInventoryChecks.UserID _
                            & " WHERE pcheck_id = " & objPhysicalInventoryChecks.PCheckID _
                            & " AND shop_id = " & objPhysicalInventoryChecks.ShopID

                SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                objPhysicalInventoryChecks.ActivityLog.SQLType = "UPDATE"
                objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryChecks"
                objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)
            End If

            ' Only a continued audit reaches this block. Each PhysicalInvItemsList entry is
            ' applied as an update, or as a new row collected in dt for one bulk copy at the end.
            If objPhysicalInventoryChecks.PCheckID > 0 Then

                ' The progress form is sized to the list count and advanced once per entry.
                frmPrgBar = ShowProgressBar_Dynamic("frmPhysicalAudit", objPhysicalInventoryChecks.PhysicalInvItemsList.Count, "Saving data into table")

                'To continue an audit whose records were saved earlier before the form was closed,
                'only the records not yet saved are added.
                'First get all the product_item_IDs already saved in DB
                strSql = "SELECT product_item_id FROM tblPhysicalInventoryItems " _
                            & " WHERE shop_id = " & objPhysicalInventoryChecks.ShopID _
                            & " AND pcheck_id = " & objPhysicalInventoryChecks.PCheckID

                ' These are the products already stored for this audit, used to choose between an
                ' insert and an update for entries flagged 'Add'.
                Dim PhysicalAuditDTfromDB As DataTable = New DALReports().GetDataTable(strSql, tran, CommandType.Text)

                ' Making Product_Item_ID the primary key enables Rows.Find. If the audit already
                ' stores the same product twice, adding the key throws, and the whole save rolls
                ' back.
                Dim constProductItemId As New UniqueConstraint("Product_Item_ID", PhysicalAuditDTfromDB.Columns(0), True)
                PhysicalAuditDTfromDB.Constraints.Add(constProductItemId)

                Dim dt As DataTable
                ' dt has the grid layout plus price columns and collects the new item rows. They
                ' are written in one bulk copy after the loop instead of one INSERT per row.
                dt = objPhysicalInventoryChecks.DetailTable.Clone
                dt.Columns.Add("Product_Price", GetType(System.Double))
                dt.Columns.Add("Cost_Price", GetType(System.Double))
                Dim dtSQLLog As New DataTable
                dtSQLLog.Columns.Add("sql_statement", GetType(System.String))
                Dim drSQLLog As DataRow

                'updating physicalItems which are items in the list
                For Each objPhysicalInvItem As Model.PhysicalInventoryItems In objPhysicalInventoryChecks.PhysicalInvItemsList
                    Application.DoEvents()
                    Application.DoEvents()
                    frmPrgBar.PB.Value += 1

                    ' An 'Update' entry already has a pcheck_items_id, so it is matched by that
                    ' id. Single quotes in comments are doubled, so O'Neil is stored as written,
                    ' and Display_Item is set back to 1.
                    If objPhysicalInvItem.Flag = "Update" Then

                        strSql = "UPDATE tblphysicalinventoryitems set  " _
                                 & " System_Quantity =  " & objPhysicalInvItem.SystemQuantity _
                                 & ",   Physical_Quantity = " & objPhysicalInvItem.PhysicalQuantity _
                                 & ",  comments = '" & objPhysicalInvItem.Comments.Replace("'", "''") _
                                 & "',  display_Item = 1  " _
                                 & " WHERE shop_id = " & objPhysicalInvItem.ShopID _
                                 & " AND pcheck_id = " & objPhysicalInvItem.PCheckID _
                                 & " AND pcheck_items_id = " & objPhysicalInvItem.PCheckItemsID

                        SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                        objPhysicalInventoryChecks.ActivityLog.SQLType = "UPDATE"
                        objPhysicalInventoryChecks.ActivityLog.TableName = "tblphysicalinventoryitems"
                        objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                        UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                    ElseIf objPhysicalInvItem.Flag = "Add" Then


                            ' For an 'Add' entry in a continued audit, a product not yet stored
                            ' becomes a new row in dt with current prices. A product that is
                            ' already stored is updated in place by product id, because the grid
                            ' row has no pcheck_items_id yet.
                            If AddNewRecord = False Then
                                Dim drExisting As DataRow = PhysicalAuditDTfromDB.Rows.Find((objPhysicalInvItem.ProductItemID))
                                Dim dr As DataRow
                                If drExisting Is Nothing Then
                                    drPrice = dtPrices.Rows.Find((objPhysicalInvItem.ProductItemID))
                                    dr = dt.NewRow
                                    dr("System Qty") = objPhysicalInvItem.SystemQuantity
                                    dr("Physical Qty") = objPhysicalInvItem.PhysicalQuantity
                                    dr("Remarks") = objPhysicalInvItem.Comments
                                    dr("Product_Item_ID") = objPhysicalInvItem.ProductItemID
                                    dr("Charge To") = objPhysicalInvItem.ChargedTo

                                    drPrice = dtPrices.Rows.Find((objPhysicalInvItem.ProductItemID))
                                    ' A product with no current price row gets 0 for both prices.
                                    ' DataRow lookup ignores case, so dr("cost_price") fills the
                                    ' Cost_Price column.
                                    If Not drPrice Is Nothing Then

                                        dr("Product_Price") = drPrice("Product_Price")
                                        dr("cost_price") = drPrice("cost_price")
                                    Else
                                        dr("Product_Price") = 0
                                        dr("cost_price") = 0
                                    End If

                                    dt.Rows.Add(dr)

                                    Dim SqlInsertStatement As String = ""

                                    If DataLogEntery = False Then
                                        SqlInsertStatement = "insert into tblPhysicalInventoryItems ( [pcheck_id],[shop_id],[System_Quantity],[Physical_Quantity],[charged_to]" _
                                                                & " ,[comments],[Product_price] ,[Other_Discount_id],[Other_Discount_amount]" _
                                                                & " ,[mem_Discount_amount],[Product_Item_ID],[Display_Item],[cost_price]) valus (" _
                                                                & objPhysicalInventoryChecks.PCheckID & " ," & objPhysicalInvItem.ShopID & "," _
                                                                & objPhysicalInvItem.SystemQuantity & " , " & objPhysicalInvItem.PhysicalQuantity & " ,'" _
                                                                & objPhysicalInvItem.ChargedTo & "','" & objPhysicalInvItem.Comments & "'," _
                                                                & objPhysicalInvItem.ProductPrice & " , " & objPhysicalInvItem.OtherDiscountID & " ," _
                                                                & objPhysicalInvItem.OtherDiscountAmount & "," & objPhysicalInvItem.MemDiscountAmount _
                                                                & "," & objPhysicalInvItem.ProductItemID & ",1," & objPhysicalInvItem.CostPrice & " )"
                                        drSQLLog = dtSQLLog.NewRow
                                        drSQLLog("sql_statement") = SqlInsertStatement
                                        dtSQLLog.Rows.Add(drSQLLog)
                                    Else
                                        Dim MaxID As Integer = New DALReports().GetMaxID("tblPhysicalInventoryItems", "pcheck_items_id", objPhysicalInvItem.ShopID, tran)

                                        SqlInsertStatement = "insert into tblPhysicalInventoryItems ( [pcheck_items_id],[pcheck_id],[shop_id],[System_Quantity],[Physical_Quantity],[charged_to]" _
                                                                & " ,[comments],[Product_price] ,[Other_Discount_id],[Other_Discount_amount]" _
                                                                & " ,[mem_Discount_amount],[Product_Item_ID],[Display_Item],[cost_price]) valus (" _
                                                                & objPhysicalInventoryChecks.PCheckID & " ," & objPhysicalInvItem.ShopID & "," _
                                                                & objPhysicalInvItem.SystemQuantity & " , " & objPhysicalInvItem.PhysicalQuantity & " ,'" _
                                                                & objPhysicalInvItem.ChargedTo & "','" & objPhysicalInvItem.Comments & "'," _
                                                                & objPhysicalInvItem.ProductPrice & " , " & objPhysicalInvItem.OtherDiscountID & " ," _
                                                                & objPhysicalInvItem.OtherDiscountAmount & "," & objPhysicalInvItem.MemDiscountAmount _
                                                                & "," & objPhysicalInvItem.ProductItemID & ",1," & objPhysicalInvItem.CostPrice & " )"

                                        drSQLLog = dtSQLLog.NewRow
                                        drSQLLog("sql_statement") = SqlInsertStatement
                                        dtSQLLog.Rows.Add(drSQLLog)

                                    End If

                                Else
                                    ' The match here uses product_item_id and the audit's own
                                    ' PCheckID, not the entry's PCheckItemsID, because entries
                                    ' added from a product list carry pcheck_items_id 0.
                                    strSql = "UPDATE tblphysicalinventoryitems set  " _
                                             & " System_Quantity =  " & objPhysicalInvItem.SystemQuantity _
                                             & ",   Physical_Quantity = " & objPhysicalInvItem.PhysicalQuantity _
                                             & ",  comments = '" & objPhysicalInvItem.Comments.Replace("'", "''") _
                                             & "',  display_Item = 1  " _
                                             & " WHERE shop_id = " & objPhysicalInvItem.ShopID _
                                             & " AND pcheck_id = " & objPhysicalInventoryChecks.PCheckID _
                                             & " AND product_item_id = " & objPhysicalInvItem.ProductItemID

                                    SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                                    objPhysicalInventoryChecks.ActivityLog.SQLType = "UPDATE"
                                    objPhysicalInventoryChecks.ActivityLog.TableName = "tblphysicalinventoryitems"
                                    objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                                    UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                                End If
                            Else

                                'item code is now stored in DB as nvarchar(50), no need to convert
                                drPrice = dtPrices.Rows.Find((objPhysicalInvItem.ProductItemID))
                                'gives the data log entry the correct price and cost price
                                If Not drPrice Is Nothing Then

                                    ' Prices are taken from the dtPrices snapshot loaded earlier
                                    ' in this transaction, with 0 when the product has no current
                                    ' price row.
                                    objPhysicalInvItem.ProductPrice = (drPrice("Product_Price"))
                                    objPhysicalInvItem.CostPrice = (drPrice("cost_price"))
                                Else
                                    objPhysicalInvItem.ProductPrice = 0
                                    objPhysicalInvItem.CostPrice = 0
                                End If

                                ' As with the header, the database generates the id when logging
                                ' is off, and GetMaxID supplies it for an explicit insert when
                                ' logging is on.
                                If DataLogEntery = False Then

                                strSql = "INSERT INTO tblPhysicalInventoryItems (pcheck_id, shop_id, product_item_id, System_Quantity, Physical_Quantity, " _
                                         & " charged_to, comments ,display_Item, Product_price, cost_price) " _
                                         & " VALUES (" & objPhysicalInventoryChecks.PCheckID & ", " & objPhysicalInvItem.ShopID _
                                         & ", " & objPhysicalInvItem.ProductItemID & ", " & objPhysicalInvItem.SystemQuantity _
                                         & ", " & objPhysicalInvItem.PhysicalQuantity _
                                         & ", '" & Replace(objPhysicalInvItem.ChargedTo, "'", "''") & "', '" & objPhysicalInvItem.Comments.Replace("'", "''") & "', 1, " _
                                         & objPhysicalInvItem.ProductPrice & ", " & objPhysicalInvItem.CostPrice & ")  " _
                                         & "Select SCOPE_IDENTITY()"


                                    Dim NewPhysicalItemID As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSql))
                                Else
                                    Dim MaxID As Integer = New DALReports().GetMaxID("", "", objPhysicalInvItem.ShopID, tran)

                                    strSql = "INSERT INTO tblPhysicalInventoryItems (pcheck_items_id , pcheck_id, shop_id, product_item_id, System_Quantity, Physical_Quantity, " _
                                             & " charged_to, comments ,display_Item, Product_price, cost_price) " _
                                             & " VALUES (" & MaxID & " ,  " & objPhysicalInventoryChecks.PCheckID & ", " & objPhysicalInvItem.ShopID _
                                             & ", " & objPhysicalInvItem.ProductItemID & ", " & objPhysicalInvItem.SystemQuantity _
                                             & ", " & objPhysicalInvItem.PhysicalQuantity _
                                             & ", '" & Replace(objPhysicalInvItem.ChargedTo, "'", "''") & "', '" & objPhysicalInvItem.Comments.Replace("'", "''") & "', 1, " _
                                             & objPhysicalInvItem.ProductPrice & ", " & objPhysicalInvItem.CostPrice & ")"
                                    SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                                End If

                                ' Whichever insert form ran, its text is logged.
                                objPhysicalInventoryChecks.ActivityLog.SQLType = "INSERT"
                                objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryItems"
                                objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                                UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                            End If

                        End If

                Next
                ' Sends the rows collected in dt for products not yet stored in this audit to the
                ' table in one bulk copy. An empty dt writes nothing.
                If Not (objPhysicalInventoryChecks.PCheckID > 0 And AddNewRecord = True) Then
                    If Not dt Is Nothing Then
                        If dt.Rows.Count > 0 Then

                            ' dt is a clone of DetailTable. Shop_ID and Display_Item are only
                            ' added when the clone lacks them, so a DetailTable that already has
                            ' them keeps its own definitions.
                            If Not dt.Columns.Contains("Shop_ID") Then
                                dt.Columns.Add("Shop_ID", GetType(Integer), objPhysicalInventoryChecks.ShopID)
                            End If
                            If Not dt.Columns.Contains("Display_Item") Then
                                dt.Columns.Add("Display_Item", GetType(Integer), "1")
                            End If

                            ' Every collected row takes the continued audit's id through the
                            ' expression.
                            dt.Columns("pcheck_id").Expression = objPhysicalInventoryChecks.PCheckID

                            ' The same AutoID technique as the new-audit path, seeded from
                            ' GetMaxID, supplies pcheck_items_id when logging is on.
                            If DataLogEntery = True Then
                                Dim dtPhysicalAudit As DataTable = dt.Clone
                                Dim MaxID As Integer = New DALReports().GetMaxID("tblPhysicalInventoryItems", "pcheck_items_id", objPhysicalInventoryChecks.ShopID, tran)
                                Dim col As New Data.DataColumn
                                col.ColumnName = "AutoID"
                                col.DataType = GetType(Integer)
                                col.AutoIncrement = True
                                col.AutoIncrementSeed = MaxID
                                col.AutoIncrementStep = 1
                                dtPhysicalAudit.Columns.Add(col)

                                dtPhysicalAudit.Merge(dt, True, MissingSchemaAction.AddWithKey)

                                dt = dtPhysicalAudit

                            End If

                            ' Unlike the first bulk copy, this one maps Product_Price and
                            ' Cost_Price directly, because dt already carries the looked-up prices
                            ' and no update pass follows.
                            Dim bulkCopy As New SqlClient.SqlBulkCopy(conn, SqlClient.SqlBulkCopyOptions.FireTriggers, tran)

                            If DataLogEntery Then
                                bulkCopy.ColumnMappings.Add("AutoID", "pcheck_items_id")
                            End If
                            bulkCopy.ColumnMappings.Add("pcheck_id", "pcheck_id")
                            bulkCopy.ColumnMappings.Add("shop_id", "shop_id")
                            bulkCopy.ColumnMappings.Add("Product_Item_ID", "Product_Item_ID")
                            bulkCopy.ColumnMappings.Add("[System Qty]", "System_Quantity")
                            bulkCopy.ColumnMappings.Add("[Physical Qty]", "Physical_Quantity")
                            bulkCopy.ColumnMappings.Add("[Charge To]", "charged_to")
                            bulkCopy.ColumnMappings.Add("Remarks", "comments")
                            bulkCopy.ColumnMappings.Add("Display_Item", "Display_Item")
                            bulkCopy.ColumnMappings.Add("Product_Price", "Product_price")
                            bulkCopy.ColumnMappings.Add("Cost_Price", "cost_price")

                            bulkCopy.DestinationTableName = "tblPhysicalInventoryItems"

                            Try
                                bulkCopy.BulkCopyTimeout = 90000
                                bulkCopy.BatchSize = 1
                                bulkCopy.WriteToServer(dt)
                            Catch ex As Exception
                                Throw ex
                            Finally
                                bulkCopy.Close()
                            End Try


                        End If
                    End If
                End If

                ' The per-item progress form is disposed once the loop and the bulk copy are done.
                frmPrgBar.Dispose()

                Application.DoEvents()

                Application.DoEvents()

            End If

            ' Implementation runs inside the same transaction, so if it fails the items just saved
            ' roll back too. For a new audit, PCheckID is taken from CurrentPhysicalAuditID first
            ' so that ImplementPhysicalAudit targets the header just inserted.
            If objPhysicalInventoryChecks.ImplementPhysicalAudit Then
                If AddNewRecord = True Then objPhysicalInventoryChecks.PCheckID = CurrentPhysicalAuditID
                ImplementPhysicalAudit(objPhysicalInventoryChecks, tran, objPhysicalInventoryChecks.CheckDate)
            End If

            ' FormAction records whether this call created the audit or continued it. For a new
            ' audit, the model also receives its new id so the caller can use it.
            If AddNewRecord = True Then
                objPhysicalInventoryChecks.ActivityLog.FormAction = "Save"
                objPhysicalInventoryChecks.PCheckID = CurrentPhysicalAuditID
            Else
                objPhysicalInventoryChecks.ActivityLog.FormAction = "Update"
            End If
            ' The activity log refers to the audit by its pcheck_id.
            objPhysicalInventoryChecks.ActivityLog.LogRef = objPhysicalInventoryChecks.PCheckID
            objPhysicalInventoryChecks.ActivityLog.RefType = "PCheck ID"

            'building activity log record
            UtilityDAL.BuildActivityLog(objPhysicalInventoryChecks.ActivityLog, tran)

            ' Commit comes only after the activity log is written, so the data and its log entries
            ' are stored or discarded together.
            tran.Commit()

            Return True

        Catch ex As SqlException
            ' Both Catch branches roll back and rethrow, so a failed call leaves no partial audit,
            ' log row or price update.
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally

            ' The connection is closed whether the call committed or rolled back.
            conn.Close()
        End Try

    End Function

    Function Update(ByVal objSize As Model.Size) As Boolean

        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim tran As SqlTransaction = conn.BeginTransaction
        Try
            Dim strSql As String

            strSql = "" & objSize.SizeID
            Dim intRowsAffected As Integer = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

            objSize.ActivityLog.SQLType = "UPDATE"
            objSize.ActivityLog.TableName = ""
            objSize.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objSize.ActivityLog, tran)

            'building activity log record
            objSize.ActivityLog.FormAction = "Update"
            UtilityDAL.BuildActivityLog(objSize.ActivityLog, tran)

            tran.Commit()
            Return True

        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally

            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Deletes the shop's latest open audit, items before header, inside one transaction, then
    ''' moves its session files aside. The 'Delete' activity entry is written and True returned even
    ''' when no open audit exists; LogRef then holds whatever PCheckID the model arrived with.
    ''' </summary>
    Function Deleted(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim tran As SqlTransaction = conn.BeginTransaction

        Dim PCheckID As Integer

        Dim dataAdaptor As SqlClient.SqlDataAdapter

        Dim dtPCheckID As New DataTable

        Try
            Dim strSql As String

            ' Finds the highest open pcheck_id for the shop. The subquery compares shop_id with a
            ' quoted value, and the outer query compares it with a number.
            strSql = "SELECT pcheck_id, status" _
                     & " FROM tblPhysicalInventoryChecks  " _
                    & " WHERE pcheck_id =" _
                    & "(SELECT max(pcheck_id) as pCheckID " _
                    & " FROM tblPhysicalInventoryChecks " _
                    & " WHERE shop_id='" & objPhysicalInventoryChecks.ShopID _
                    & "' AND status ='Open') AND shop_id = " & objPhysicalInventoryChecks.ShopID

            ' The lookup runs on a separate connection outside the transaction, so it reads only
            ' committed data.
            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dataAdaptor.Fill(dtPCheckID)

            ' The deletes run only when exactly one row comes back; with no open audit the method
            ' skips straight to the log entry.
            If dtPCheckID.Rows.Count = 1 Then

                'deleting the last physical check
                PCheckID = dtPCheckID.Rows(0)("pcheck_id")

                'deleting the physical items records first
                strSql = "DELETE FROM tblPhysicalInventoryItems " _
                         & " WHERE shop_id = " & objPhysicalInventoryChecks.ShopID _
                         & " AND pcheck_id = " & PCheckID

                ' Item rows are removed before their header, so no item row is left pointing at a
                ' pcheck_id that no longer exists.
                SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                objPhysicalInventoryChecks.ActivityLog.SQLType = "DELETE"
                objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryItems"
                objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                'deleting physical check record
                strSql = "DELETE FROM tblPhysicalInventoryChecks " _
                        & " WHERE shop_id = " & objPhysicalInventoryChecks.ShopID _
                        & " AND pcheck_id = " & PCheckID

                SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                objPhysicalInventoryChecks.ActivityLog.SQLType = "DELETE"
                objPhysicalInventoryChecks.ActivityLog.TableName = "tblPhysicalInventoryChecks"
                objPhysicalInventoryChecks.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objPhysicalInventoryChecks.ActivityLog, tran)

                ' The model takes the deleted id so that DeleteFiles can build its file-name
                ' prefix and the log can refer to the right audit.
                objPhysicalInventoryChecks.PCheckID = PCheckID

                ' File moves happen before the commit and DeleteFiles swallows its own errors.
                ' Files can therefore be moved even if the commit later fails, and a file problem
                ' never stops the delete.
                DeleteFiles(objPhysicalInventoryChecks)

            End If

            'builiding activity log record
            objPhysicalInventoryChecks.ActivityLog.FormAction = "Delete"
            objPhysicalInventoryChecks.ActivityLog.LogRef = objPhysicalInventoryChecks.PCheckID
            objPhysicalInventoryChecks.ActivityLog.RefType = "PCheck ID"
            UtilityDAL.BuildActivityLog(objPhysicalInventoryChecks.ActivityLog, tran)

            tran.Commit()

            Return True

        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally

            conn.Close()
        End Try

    End Function

    Function GetAll(Optional ByVal strCondition As String = "") As DataTable

        Dim dataAdaptor As SqlClient.SqlDataAdapter
        Try
            Dim strSql As String = ""

            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.SizeDT.ToString)
            dataAdaptor.Fill(dt)

            Return dt

        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds the grid rows for the shop's open audit, one row per saved item, with display code,
    ''' quantities, Rate and Amount. ID, actionType and Action are constant placeholder columns for
    ''' the grid.
    ''' </summary>
    Function GetExistingPhysicalInventory(ByVal intShopId As Integer, Optional ByVal dt As Date = Nothing) As DataTable

        Dim dataAdaptor As SqlClient.SqlDataAdapter
        Try
            Dim strSql As String

            ' With product_code_only the code is just the product number; otherwise it is number,
            ' size code and combination code joined by dashes, for example P100-M-RED.
            If GetSystemConfigurationValue("product_code_only") = True Then
                strSql = "SELECT 0 AS ID, tblDefProducts.Product_number AS [Product Code], "
            Else
                strSql = "SELECT 0 AS ID, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
            End If

            ' Qty Difference is Physical minus System, and Amount is that difference times Rate,
            ' with NULLs taken as 0. For example, System 10, Physical 8 and Rate 50 give -2 and
            ' -100. Rate is the price in force on dt: a price row counts when start_date is on or
            ' before dt and end_date is on or after dt or NULL. When dt is omitted it formats as
            ' 0001-01-01, and Rate becomes 0 unless a price starts by then. The inner join on the
            ' open-ended tblDefProductPrice row drops items that have no current price.
            strSql = strSql & " tblDefProducts.item_name AS [Product Name],  " _
                   & " tblDefSizes.field_name AS Size, tblDefCombinitions.field_name AS Combination, " _
                   & " tblPhysicalInventoryItems.System_Quantity As [System Qty], " _
                   & " tblPhysicalInventoryItems.Physical_Quantity AS [Physical Qty], " _
                   & " tblPhysicalInventoryItems.Physical_Quantity - tblPhysicalInventoryItems.System_Quantity AS [Qty Difference], " _
                   & " tblPhysicalInventoryItems.charged_to AS [Charge To], " _
                   & " Isnull(PriceInfo.product_price,0) AS Rate,  " _
                   & " (Isnull(tblPhysicalInventoryItems.Physical_Quantity,0) - Isnull(tblPhysicalInventoryItems.System_Quantity,0)) * Isnull(PriceInfo.product_price,0) AS Amount, " _
                   & " tblPhysicalInventoryItems.comments AS Remarks, tblPhysicalInventoryItems.Product_Item_ID, " _
                   & " tblDefProducts.Product_number, tblPhysicalInventoryChecks.pcheck_id,  " _
                   & " tblPhysicalInventoryItems.pcheck_items_id, '' AS actionType, 0 AS Action " _
                   & " FROM tblDefSizes " _
                   & " INNER JOIN tblDefProducts " _
                   & " INNER JOIN tblPhysicalInventoryItems  " _
                   & " INNER JOIN tblPhysicalInventoryChecks" _
                   & " ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id  " _
                   & " AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id  " _
                   & " INNER JOIN tblProductItem " _
                   & " ON tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID  " _
                   & " ON tblDefProducts.product_id = tblProductItem.Product_ID  " _
                   & " INNER JOIN tblDefCombinitions " _
                   & " ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " _
                   & " ON tblDefSizes.size_id = tblProductItem.Size_ID  " _
                   & " INNER JOIN tblDefProductPrice" _
                   & " ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                   & " LEFT OUTER JOIN (SELECT    " _
                   & " product_price, start_date, end_date, product_item_id " _
                   & " FROM tblDefProductPrice WHERE (start_date <= '" & Format(dt, "yyyy-MM-dd") _
                   & "' ) AND   (end_date >= '" & Format(dt, "yyyy-MM-dd") _
                   & "' OR end_date IS NULL)) PriceInfo  " _
                   & " ON tblPhysicalInventoryItems.Product_Item_ID = PriceInfo.product_item_id " _
                   & " WHERE tblPhysicalInventoryChecks.status = 'Open'  " _
                   & " AND tblDefProducts.status = 1  " _
                   & " AND tblPhysicalInventoryChecks.shop_id = " & intShopId _
                   & " AND tblDefProductPrice.end_date IS NULL  " _
                   & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, " _
                   & "  tblDefCombinitions.sort_order, tblDefCombinitions.field_code"

            ' The adapter opens its own connection outside any transaction.
            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dtExisting As New DataTable
            dataAdaptor.Fill(dtExisting)

            Return dtExisting

        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds starting grid rows for every active product in the given line items that has an
    ''' inventory row for the shop. System Qty is the shop quantity, Physical Qty starts at 0,
    ''' Charge To is 'PhyInv Wastage', pcheck_items_id is 0 and actionType is 'Add'.
    ''' </summary>
    Function GetAllProducts(ByVal strLineItemsList As String, ByVal ShopID As Integer) As DataTable

        Dim dataAdaptor As SqlClient.SqlDataAdapter
        Try
            Dim strSql As String

            strSql = "SELECT tblProductItem.Product_Item_ID, "

            ' The same product_code_only switch decides the display code as in
            ' GetExistingPhysicalInventory, so the two grids show matching codes.
            If GetSystemConfigurationValue("product_code_only") = True Then
                strSql = strSql & "tblDefProducts.Product_number AS [Product Code], "
            Else
                strSql = strSql & "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
            End If


            ' Qty Difference is minus the shop quantity and Amount is that times the current
            ' price, rounded to 2 places; for example, quantity 4 and price 25 give -4 and -100.
            ' strLineItemsList must be a non-empty comma-separated list such as "3,7"; an empty
            ' string leaves IN () and the query fails. Because shop_id is tested in WHERE,
            ' products without a tblShopProductInventory row for this shop are left out despite
            ' the RIGHT OUTER JOIN.
            strSql = strSql & " tblDefProducts.item_name AS [Product Name], " _
                 & " tblDefSizes.field_name As [Size], " _
                 & " tblDefCombinitions.field_name AS Colour, ISNULL(tblShopProductInventory.quantity, 0) As [System Qty], " _
                 & " Convert(numeric(12,4), 0) AS [Physical Qty], tblShopProductInventory.quantity * - 1 AS [Qty Difference], " _
                 & " 'PhyInv Wastage' AS [Charge To], tblDefProductPrice.product_price As [Rate], " _
                 & " ROUND(((tblShopProductInventory.quantity * - 1) * tblDefProductPrice.product_price), 2) AS Amount, " _
                 & " ' ' AS Remarks, tblProductItem.Product_Item_ID AS Expr1, tblDefProducts.Product_number [Product No], " _
                 & " 0 as pcheck_id, Cast('0' AS numeric(10, 0)) as pcheck_items_id,'Add' as actionType " _
                 & " , 0 As Action" _
                 & " FROM tblShopProductInventory INNER JOIN tblDefCombinitions " _
                 & " INNER JOIN tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " _
                 & " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON  " _
                 & " tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProductPrice ON  " _
                 & " tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN tblDefProducts ON  " _
                 & " tblProductItem.Product_ID = tblDefProducts.product_id " _
                 & " WHERE tblDefProducts.line_item_id IN (" & strLineItemsList & ") " _
                 & " AND tblDefProducts.status = 1 " _
                 & " AND tblShopProductInventory.shop_id =  " & ShopID _
                 & " AND tblDefProductPrice.end_date IS NULL " _
                 & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code," _
                 & " tblDefCombinitions.sort_order, tblDefCombinitions.field_code "
            ' The adapter opens its own connection outside any transaction.
            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            dataAdaptor.Fill(dt)

            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the grid row for one product item, as produced when a single unit is scanned:
    ''' Physical Qty starts at 1 and System Qty is the shop quantity, or 0 when the shop has no
    ''' inventory row.
    ''' </summary>
    Function GetAllProductsByProductItemID(ByVal ProductItemID As Integer, ByVal ShopID As Integer) As DataTable

        Dim dataAdaptor As SqlClient.SqlDataAdapter
        Try
            Dim strSql As String

            strSql = "SELECT tblProductItem.Product_Item_ID, "

            If GetSystemConfigurationValue("product_code_only") = True Then
                strSql = strSql & "tblDefProducts.Product_number AS [Product Code], "
            Else
                strSql = strSql & "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
            End If

            ' Shop inventory is filtered inside the derived table and joined with LEFT OUTER JOIN,
            ' so an item without stock in this shop still returns a row. Qty Difference is 1 minus
            ' System Qty; System 3 gives -2. Only the item's open-ended price row is used, so an
            ' item without one returns no rows.
            strSql = strSql & " tblDefProducts.item_name AS [Product Name]," _
                 & " tblDefSizes.field_name AS Size, tblDefCombinitions.field_name AS Colour,   " _
                 & " isnull(tblShopProductInventory.quantity,0) AS [System Qty], convert(numeric(12,4), '1') AS [Physical Qty], 1 - isnull(tblShopProductInventory.quantity,0) AS [Qty Difference], " _
                 & " 'PhyInv Wastage' AS [Charge To]," _
                 & " tblDefProductPrice.product_price AS Rate,  " _
                 & " ROUND((isnull(tblShopProductInventory.quantity, 0) * - 1) * tblDefProductPrice.product_price, 2) AS Amount, ' ' AS Remarks,  " _
                 & " tblProductItem.Product_Item_ID AS Expr1, tblDefProducts.Product_number AS [Product No], 0 AS pcheck_id, CAST('0' AS numeric(10, 0))  " _
                 & " AS pcheck_items_id, 'Add' AS actionType, 0 AS Action  " _
                 & "FROM         tblDefProductPrice INNER JOIN " _
                 & "    tblDefCombinitions INNER JOIN " _
                 & "  tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON" _
                 & " tblDefCombinitions.combinition_id = tblProductItem.Combinition_id ON  " _
                 & " tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID LEFT OUTER JOIN " _
                 & " (Select * from tblShopProductInventory where shop_id = " & ShopID & ")tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID RIGHT OUTER JOIN  " _
                 & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " _
                 & " WHERE tblDefProducts.status = 1 " _
                 & " AND tblProductItem.Product_Item_ID = " & ProductItemID _
                 & " AND tblDefProductPrice.end_date IS NULL " _
                 & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code," _
                   & " tblDefCombinitions.sort_order, tblDefCombinitions.field_code "

            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            dataAdaptor.Fill(dt)

            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Moves the deleted audit's session files from SessionPath to a PhysicalSessionBackup folder
    ''' beside it. A file is moved when its name starts with PCheckID_ShopID_001, for example
    ''' 42_7_001; from X\Sessions it goes to X\PhysicalSessionBackup.
    ''' </summary>
    Sub DeleteFiles(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks)

        Try

            Dim strSearchStr As String = CStr(objPhysicalInventoryChecks.PCheckID) & "_" _
                                         & CStr(objPhysicalInventoryChecks.ShopID) & "_001"
            ' Only files directly in SessionPath are examined; subfolders are not searched.
            Dim strFiles() As String = Directory.GetFiles(objPhysicalInventoryChecks.SessionPath)
            Dim i As Integer

            For i = 0 To strFiles.Length - 1
                ' Compares the first characters of each file name after the last backslash with
                ' the prefix. A name shorter than the prefix makes Substring throw, and the empty
                ' Catch then ends the loop with the remaining files left where they are.
                If strFiles(i).Substring(strFiles(i).LastIndexOf("\") + 1, Len(strSearchStr)) = strSearchStr Then

                    ' The backup folder is created on demand as a sibling of SessionPath, made
                    ' from the text before SessionPath's last backslash.
                    If Directory.Exists(objPhysicalInventoryChecks.SessionPath.Substring(0, objPhysicalInventoryChecks.SessionPath.LastIndexOf("\")) & "\PhysicalSessionBackup") = False Then
                        Directory.CreateDirectory(objPhysicalInventoryChecks.SessionPath.Substring(0, objPhysicalInventoryChecks.SessionPath.LastIndexOf("\")) & "\PhysicalSessionBackup")
                    End If

                    ' File.Move throws if the target name already exists in the backup folder; the
                    ' swallowed exception then stops processing the remaining files.
                    File.Move(strFiles(i), objPhysicalInventoryChecks.SessionPath.Substring(0, objPhysicalInventoryChecks.SessionPath.LastIndexOf("\")) & "\PhysicalSessionBackup" & "\" & strFiles(i).Substring(strFiles(i).LastIndexOf("\") + 1))

                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns one row per shop inventory item with ClosingStock as of dtStockDate and its current
    ''' price, or Nothing when no start date can be found or any error occurs. The starting point is
    ''' the latest closed audit, or BUSINESS_START_DATE when there is none or when the stock date is
    ''' before that audit. Movements in the window are then added to, or used in place of, the
    ''' stored Closing_Inv.
    ''' </summary>
    Function GetClosingStockByDate(ByVal intShopId As Integer, ByVal dtStockDate As DateTime, Optional ByVal blnDoNotUpdateSelectedProducts As Boolean = False) As DataTable

        Dim sqlAdpt As SqlClient.SqlDataAdapter
        Try
            Dim dtClosingStock As New DataTable
            Dim blnDateCheck As Boolean = True
            Dim blnDoNotDeductOpening As Boolean = False
            Dim dtLastPhysicalCheck As DateTime
            Dim dtLastPhysicalCheckDate As DateTime
            Dim intPhysicalCheckID As Long
            Dim dtStrStartDate As DateTime
            Dim sqlStr As String

            ' MAX over no rows still returns one NULL row, so Rows(0) below always exists.
            sqlStr = "SELECT max(Check_Date) as Check_Date " _
                     & "FROM tblPhysicalInventoryChecks  " _
                     & "WHERE Shop_ID = " & intShopId _
                     & " AND Status = 'Close'"

            Dim dt As New DataTable
            sqlAdpt = New SqlClient.SqlDataAdapter(sqlStr, SQLHelper.CON_STR)

            sqlAdpt.Fill(dt)

            If IsDBNull(dt.Rows(0)("Check_Date")) Then
                dtLastPhysicalCheck = Nothing
            Else
                dtLastPhysicalCheck = dt.Rows(0)("Check_Date")
            End If

            ' A DateTime that was left as Nothing holds its default value, so this comparison asks
            ' whether a closed audit was found.
            If dtLastPhysicalCheck <> Nothing Then
                blnDoNotDeductOpening = True
                dtLastPhysicalCheckDate = dtLastPhysicalCheck

                ' Finds the id of that last closed audit by matching its check_date exactly, to
                ' the second on a 24-hour clock.
                sqlStr = "SELECT pcheck_id FROM tblPhysicalInventoryChecks  WHERE (shop_id = " & intShopId & ") AND (check_date = Convert(DateTime, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy HH:mm:ss") & "', 108))"
                intPhysicalCheckID = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr)


                If dtLastPhysicalCheckDate.Date = dtStockDate Then
                    blnDoNotDeductOpening = True

                    sqlStr = "SELECT tblPhysicalInventoryItems.Product_Item_ID, " _
                             & "tblPhysicalInventoryItems.Physical_Quantity AS ClosingStock, tblDefProductPrice.product_price " _
                             & "FROM tblDefProducts " _
                             & "INNER JOIN  tblDefProductCombinitions " _
                             & "INNER JOIN tblDefSizes INNER JOIN " _
                             & "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON  " _
                             & "tblDefProductCombinitions.product_combinition_id = tblProductItem.Product_Combinition_ID ON  " _
                             & "tblDefProducts.product_id = tblProductItem.Product_ID " _
                             & "INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                             & "RIGHT OUTER JOIN tblPhysicalInventoryItems ON tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID " _
                             & "WHERE (tblPhysicalInventoryItems.pcheck_id = " & intPhysicalCheckID & ") " _
                             & "AND (tblDefProducts.status = 1) " _
                             & "AND  AND (tblPhysicalInventoryItems.shop_id =  " & intShopId & " ) AND ((start_date <= CONVERT(DATETIME, '" & Format(dtStockDate, "dd-MMM-yyyy") & "', 108)) " _
                             & "AND (end_date >= CONVERT(DATETIME, '" & Format(dtStockDate, "dd-MMM-yyyy") & "', 108) OR end_date IS NULL))  " _
                             & "ORDER BY tblPhysicalInventoryItems.Product_Item_ID "

                ElseIf dtLastPhysicalCheckDate > dtStockDate Then

                    'closing stock is required before the last physical check date and last physical
                    'check is the most recent date, then calculate closing stock from first date of
                    'business
                    blnDoNotDeductOpening = False
                    ' A stock date before the last audit cannot start from that audit's counts, so
                    ' the calculation restarts at the business start date and counts only
                    ' movements.
                    sqlStr = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'BUSINESS_START_DATE')"
                    dtStrStartDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr)
                    If dtStrStartDate <> Nothing Then

                        dtLastPhysicalCheckDate = dtStrStartDate
                    Else
                        ' Without a business start date there is no window to sum over, so the
                        ' method returns Nothing.
                        blnDateCheck = False
                    End If

                End If

            Else
                blnDoNotDeductOpening = False


                sqlStr = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'BUSINESS_START_DATE')"
                dtStrStartDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr)
                If dtStrStartDate <> Nothing Then

                    dtLastPhysicalCheckDate = dtStrStartDate
                Else
                    blnDateCheck = False
                End If

            End If

            If blnDateCheck = False Then
                Return Nothing
            End If

            ' Two results are possible. When starting from a closed audit, ClosingStock is
            ' Closing_Inv + Production + StockIn - StockOut + Adjustment - Sales + SaleReturns.
            ' For example, 10 + 2 + 5 - 3 - 1 - 4 + 1 = 10. Most movement windows run from
            ' 23:59:59 on the start day to 23:59:59 on the stock day, so the start day's own
            ' movements are excluded. StockOut subtracts from each dispatched quantity the
            ' quantity re-dispatched by tblStrs rows that tblStrChain links through next_str_id.
            If blnDoNotDeductOpening And dtStockDate >= dtLastPhysicalCheckDate Then
                'last physical check closing inventory is taken as the opening stock
                sqlStr = "SELECT tblShopProductInventory.shop_id, " &
                    "tblShopProductInventory.Product_Item_ID, " &
                    "ISNULL(tblShopProductInventory.Closing_Inv, 0) + ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0) + " &
                    "ISNULL(S_Adjustment.Adjustment, 0) - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0) AS ClosingStock " &
                    "FROM tblShopProductInventory " &
                    "LEFT OUTER JOIN (" &
                        "SELECT tblStrs.receive_shop_id AS ShopID , " &
                                "tblStrItems.Product_Item_ID , " &
                                "SUM(tblStrItems.receive_quantity) AS STockIn " &
                        "FROM tblStrs " &
                        "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " &
                        "WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & Format(dtLastPhysicalCheckDate, "dd-MMMM-yyyy") & " 23:59:59' , 108) " &
                        "AND CONVERT (DATETIME , '" & Format(dtStockDate, "dd-MMMM-yyyy") & " 23:59:59' , 108)) AND (tblStrs.receive_status = 'Received') " &
                        "GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID " &
                        "HAVING (tblStrs.receive_shop_id = " & intShopId & ")) SI " &
                    "ON tblShopProductInventory.shop_id = SI.ShopID " &
                    "AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID " &
                    "LEFT OUTER JOIN " &
                        " (SELECT tblStrs.dispatch_shop_id AS ShopID, " &
                                "tblStrItems.Product_Item_ID, " &
                                "ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut " &
                                "FROM tblStrs " &
                                "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " &
                                "LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, " &
                                                        "tblStrItems.Product_Item_ID, " &
                                                        "SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " &
                                                                "FROM tblStrItems " &
                                                                "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " &
                                                                "INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " &
                                                                "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " &
                                                                "GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs " &
                                "ON tblStrItems.str_id = ChildStrs.ParentStrID " &
                                "AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " &
                                "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " &
                                "AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59' , 108) " &
                                "AND CONVERT (DATETIME , '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59' , 108)) " &
                                "GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID " &
                                "HAVING (tblStrs.dispatch_shop_id = " & intShopId & ")) SO " &
                    "ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = SO.ShopID " &
                    "LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " &
                                    "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment " &
                                    "FROM tblStrs " &
                                    "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " &
                                    "INNER JOIN tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id " &
                                    "AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID " &
                                    "AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID  " &
                                    "WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') " &
                                    "AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & "', 108) " &
                                    "AND CONVERT(DATETIME, '" & Format(dtStockDate, "dd-MMM-yyyy") & "', 108)) " &
                                    "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID " &
                                    "HAVING (tblStrs.dispatch_shop_id = " & intShopId & ")) S_Adjustment " &
                    "ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = S_Adjustment.ShopID " &
                    "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales " &
                            "FROM tblSales " &
                            "INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " &
                            "WHERE CONVERT(DATETIME, tblSales.sale_date, 108) BETWEEN Convert(DateTime, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59', 108)  " &
                            "AND Convert(DateTime, '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59', 108) " &
                            "AND (tblSalesLineItems.is_return_item = 0) " &
                            "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " &
                            "HAVING (tblSales.shop_id = " & intShopId & ")) S " &
                    "ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = S.ShopID " &
                    "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns " &
                            "FROM tblSales " &
                            "INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " &
                            "WHERE CONVERT(DateTime, tblSales.sale_date, 108) BETWEEN Convert(DateTime, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59', 108)  " &
                            "AND Convert(DateTime, '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59', 108) " &
                            "AND (tblSalesLineItems.is_return_item <> 0) " &
                            "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " &
                            "HAVING (tblSales.shop_id = " & intShopId & ")) R " &
                    "ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = R.ShopID " &
                    "LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production " &
                            "FROM tblProductionInventory " &
                            "WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59' , 108) " &
                                    "AND CONVERT (DATETIME , '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59' , 108)) " &
                            "GROUP BY shop_id , Product_Item_ID " &
                            "HAVING (shop_id = " & intShopId & ")) Production " &
                    "ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " &
                "WHERE tblShopProductInventory.shop_id = " & intShopId

                ' The stock query is wrapped to attach each item's open-ended price row. RTRIM
                ' returns Product_Item_ID as text, and an item without a current price gets NULL
                ' price columns.
                sqlStr = "SELECT   RTRIM(ClosingStockInfo.Product_Item_ID) as Product_Item_ID, ClosingStockInfo.ClosingStock, PriceInfo.product_price, PriceInfo.start_date, PriceInfo.end_date " _
                        & " FROM (" & sqlStr & ") as ClosingStockInfo " _
                        & " LEFT OUTER JOIN " _
                        & " (SELECT product_price, start_date, end_date, product_item_id FROM tblDefProductPrice " _
                        & " WHERE (end_date IS NULL)) PriceInfo " _
                        & " ON  ClosingStockInfo.Product_Item_ID = PriceInfo.product_item_id"

            Else
                'closing stock is required after the last physical check date,

                sqlStr = "SELECT tblShopProductInventory.shop_id, " &
                    "tblShopProductInventory.Product_Item_ID, " &
                    "ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0)  + " &
                    "ISNULL(S_Adjustment.Adjustment, 0) - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0) AS ClosingStock " &
                    "FROM tblShopProductInventory " &
                    "LEFT OUTER JOIN (" &
                        "SELECT tblStrs.receive_shop_id AS ShopID , " &
                                "tblStrItems.Product_Item_ID , " &
                                "SUM(tblStrItems.receive_quantity) AS STockIn " &
                        "FROM tblStrs " &
                        "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " &
                        "WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59' , 108) " &
                        "AND CONVERT (DATETIME , '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59' , 108)) AND (tblStrs.receive_status = 'Received') " &
                        "GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID " &
                        "HAVING (tblStrs.receive_shop_id = " & intShopId & ")) SI " &
                    "ON tblShopProductInventory.shop_id = SI.ShopID " &
                    "AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID " &
                    "LEFT OUTER JOIN " &
                        " (SELECT tblStrs.dispatch_shop_id AS ShopID, " &
                                "tblStrItems.Product_Item_ID, " &
                                "ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS STockOut " &
                                "FROM tblStrs " &
                                "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " &
                                "LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, " &
                                                        "tblStrItems.Product_Item_ID, " &
                                                        "SUM(tblStrItems.dispatch_quantity) AS ChildStrQty " &
                                                                "FROM tblStrItems " &
                                                                "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " &
                                                                "INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id " &
                                                                "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " &
                                                                "GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs " &
                                "ON tblStrItems.str_id = ChildStrs.ParentStrID " &
                                "AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID " &
                                "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') " &
                                "AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59' , 108) " &
                                "AND CONVERT (DATETIME , '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59' , 108)) " &
                                "GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID " &
                                "HAVING (tblStrs.dispatch_shop_id = " & intShopId & ")) SO " &
                    "ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = SO.ShopID " &
                    "LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, " &
                                    "ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment " &
                                    "FROM tblStrs " &
                                    "INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " &
                                    "INNER JOIN tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id " &
                                    "AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID " &
                                    "AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID  " &
                                    "WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') " &
                                    "AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59', 108) " &
                                    "AND CONVERT(DATETIME, '" & Format(dtStockDate, "dd-MMM-yyyy") & "', 108)) " &
                                    "GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID " &
                                    "HAVING (tblStrs.dispatch_shop_id = " & intShopId & ")) S_Adjustment " &
                    "ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = S_Adjustment.ShopID " &
                    "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales " &
                            "FROM tblSales " &
                            "INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " &
                            "WHERE CONVERT(DateTime, tblSales.sale_date, 108) BETWEEN Convert(DateTime, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59', 108) " &
                            "AND Convert(DateTime, '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59', 108) " &
                            "AND (tblSalesLineItems.is_return_item = 0) " &
                            "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " &
                            "HAVING (tblSales.shop_id = " & intShopId & ")) S " &
                    "ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = S.ShopID " &
                    "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns " &
                            "FROM tblSales " &
                            "INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id " &
                            "WHERE CONVERT(DateTime, tblSales.sale_date, 108) BETWEEN Convert(DateTime, '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59', 108)  " &
                            "AND Convert(DateTime, '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59', 108) " &
                            "AND (tblSalesLineItems.is_return_item <> 0) " &
                            "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID " &
                            "HAVING (tblSales.shop_id = " & intShopId & ")) R " &
                    "ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID " &
                    "AND tblShopProductInventory.shop_id = R.ShopID " &
                    "LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production " &
                            "FROM tblProductionInventory " &
                            "WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & Format(dtLastPhysicalCheckDate, "dd-MMM-yyyy") & " 23:59:59' , 108) " &
                                    "AND CONVERT (DATETIME , '" & Format(dtStockDate, "dd-MMM-yyyy") & " 23:59:59' , 108)) " &
                            "GROUP BY shop_id , Product_Item_ID " &
                            "HAVING (shop_id = " & intShopId & ")) Production " &
                    "ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID " &
                "WHERE tblShopProductInventory.shop_id = " & intShopId

                ' The same wrapper as the other branch, over the movement-only stock query,
                ' attaches the current price.
                sqlStr = "SELECT  RTRIM(ClosingStockInfo.Product_Item_ID) as Product_Item_ID, ClosingStockInfo.ClosingStock, PriceInfo.product_price, PriceInfo.start_date, PriceInfo.end_date " _
                         & " FROM (" & sqlStr & ") as ClosingStockInfo " _
                         & " LEFT OUTER JOIN " _
                         & " (SELECT product_price, start_date, end_date, product_item_id FROM tblDefProductPrice " _
                         & " WHERE (end_date IS NULL)) PriceInfo " _
                         & " ON  ClosingStockInfo.Product_Item_ID = PriceInfo.product_item_id"

            End If


            ' The query runs with no transaction.
            Dim objDALReports As New DALReports
            dtClosingStock = objDALReports.GetDataTable(sqlStr, Nothing, CommandType.Text)

            Return dtClosingStock

        Catch ex As Exception

            ' Any error is swallowed here, and the function then returns Nothing.
            sqlAdpt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Writes the item's current average cost and retail price onto the model, using the open-ended
    ''' price row with NULLs taken as 0. With no such row, Rows(0) throws and the error is rethrown;
    ''' with several, the first is used.
    ''' </summary>
    Sub GetRetailAndCostPrice(ByVal objPhyInvItems As Model.PhysicalInventoryItems)

        Dim dataAdaptor As SqlDataAdapter
        Try
            Dim dtPhyInv As New DataTable()
            Dim strSql As String = "SELECT Isnull(tblDefProductPrice.product_price,0) as Product_Price, Isnull(tblProductItem.[Avg_Cost_Price],0) As cost_price " _
                                   & " FROM tblProductItem INNER JOIN tblDefProductPrice ON tblProductItem.product_item_id = tblDefProductPrice.product_item_id" _
                                   & " WHERE (tblDefProductPrice.end_date IS NULL) AND (tblProductItem.Product_Item_ID = " & objPhyInvItems.ProductItemID & ")"

            dataAdaptor = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dataAdaptor.Fill(dtPhyInv)
            objPhyInvItems.CostPrice = dtPhyInv.Rows(0)("cost_price")
            objPhyInvItems.ProductPrice = dtPhyInv.Rows(0)("product_price")

        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Applies the counts inside the caller's transaction, in this order. First it creates
    ''' inventory rows for counted items that lack one. It exits early if the audit has the same
    ''' date as the last closed one. Then it adds zero-difference rows for stocked items the audit
    ''' omits, sets quantity and closing_inv from the counts, writes wastage and closes the shop's
    ''' checks. It reads dtPrices and CurrentPhysicalAuditID, which Add sets.
    ''' </summary>
    Sub ImplementPhysicalAudit(ByVal objPhyInvChecks As Model.PhysicalInventoryChecks, ByVal trans As SqlTransaction, ByVal dtCurrentPhysicalAuditDate As DateTime)
        Dim frmProgress As frmProgressBar_Dynamic
        Try
            Dim dtPhysicalInv As New DataTable
            Dim stockSQL As String

            'The following code is added to insert those records which were not present
            'within the tblshopproductinventory during adding of physical audit items
            'due to no any quantity on that date..
            Dim LoggingRequired As Boolean = False
            ' The same DataLogEntery setting as in Add decides whether ids are written explicitly;
            ' a missing or bad value means False.
            Try
                LoggingRequired = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
            Catch ex As Exception

            End Try

            ' Selects audit items counted above zero that have no tblShopProductInventory row for
            ' the shop; the UPDATE further down could not reach them otherwise. For example, an
            ' item counted as 5 but never stocked is inserted with Quantity 0 and Closing_Inv 5,
            ' and the UPDATE then adds its 5 - System difference to the quantity.
            stockSQL = "SELECT     vpi.Product_Item_ID AS product_item_id , isnull(vpi.physical_quantity,0) as physical_quantity  " _
                & " FROM         tblPhysicalInventoryItems AS vpi " _
                & " WHERE not exists  (SELECT product_item_id FROM tblshopproductinventory" _
                & " WHERE shop_id = " & objPhyInvChecks.ShopID _
                & " and product_Item_iD = vpi.product_Item_iD)" _
                & " AND vpi.pcheck_id = " & objPhyInvChecks.PCheckID _
                & " AND vpi.shop_id = " & objPhyInvChecks.ShopID _
                & " AND vpi.physical_quantity > 0 "

            Dim objDalReports As New DALReports
            dtPhysicalInv = objDalReports.GetDataTable(stockSQL, trans, CommandType.Text)

            'Build records in tblshopproductinventory that have positive Quantity in secondry table
            Application.DoEvents()
            Application.DoEvents()
            ' This progress form has one step per row to insert.
            frmProgress = ShowProgressBar_Dynamic("frmPhysicalAudit", dtPhysicalInv.Rows.Count,
                                                                          "Inserting Values in Shop Product Inventory")
            frmProgress.Show()

            For Each dr As DataRow In dtPhysicalInv.Rows
                Application.DoEvents()
                Application.DoEvents()

                frmProgress.PB.Value += 1

                ' Quantity starts at 0, so the later update supplies the quantity through the
                ' physical minus system difference.
                stockSQL = "Insert Into tblShopProductInventory  (Shop_ID, Product_Item_ID, Quantity, Closing_Inv) " _
                         & "VALUES (" & objPhyInvChecks.ShopID & ", " & dr("product_item_id") _
                         & ", 0, " & dr("physical_quantity") & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, stockSQL)

                objPhyInvChecks.ActivityLog.SQLType = "INSERT"
                objPhyInvChecks.ActivityLog.TableName = "tblShopProductInventory"
                objPhyInvChecks.ActivityLog.SQL = stockSQL
                UtilityDAL.BuildSQLLog(objPhyInvChecks.ActivityLog, trans)

            Next

            frmProgress.Dispose()
            Application.DoEvents()
            Application.DoEvents()

            stockSQL = "SELECT MAX(Check_Date) AS Check_Date " _
                       & " FROM tblPhysicalInventoryChecks " _
                       & " WHERE Shop_ID = " & objPhyInvChecks.ShopID _
                       & " AND Status = 'Close'"

            ' The read is on the transaction; this audit is still 'Open', so it is not among the
            ' closed ones.
            Dim varLastCheckDate As Object = SQLHelper.ExecuteScaler(trans, CommandType.Text, stockSQL)

            Dim strtDate As Date
            Dim LastPhysicalCheck As Boolean

            ' Both Nothing and DBNull mean the shop has no closed audit.
            If varLastCheckDate Is Nothing OrElse IsDBNull(varLastCheckDate) Then
                strtDate = Nothing
            Else
                strtDate = varLastCheckDate
            End If

            ' Only the two early exits depend on this block. An audit with the same check date as
            ' the last closed one ends the method here. So does a shop with no closed audit and no
            ' BUSINESS_START_DATE. In both cases inventory, wastage and status are left untouched
            ' and Add still commits.
            If strtDate <> Nothing Then
                LastPhysicalCheck = True
                Dim ImplementCheckDate As DateTime = strtDate
                If ImplementCheckDate = dtCurrentPhysicalAuditDate Then
                    Exit Sub
                End If

                'to recalculate the closing stock, first date
                'could be considered to be Physical check date + 1
                'because physical check date is already calculated
                strtDate = strtDate.AddDays(1)

            Else
                LastPhysicalCheck = False
                stockSQL = "SELECT config_value" _
                           & " FROM tblRCMSConfiguration " _
                               & " WHERE (config_name = 'BUSINESS_START_DATE')"

                Dim varStrtDate As Date = SQLHelper.ExecuteScaler(trans, CommandType.Text, stockSQL)

                If varStrtDate <> Nothing Then
                    'this is the date from which the recalculation needs to start
                    strtDate = varStrtDate
                Else
                    Exit Sub
                End If
            End If
            Dim selectSql As String
            ' The stored procedure returns per-item closing quantities (ClosingQty and
            ' Product_Item_ID) as of the check date for this shop. The last two arguments are
            ' fixed strings.
            selectSql = "exec SP_Get_Item_MultipleShops '" & Format(objPhyInvChecks.CheckDate, "dd-MMM-yyyy hh:mm:ss tt") & "' , '" & objPhyInvChecks.ShopID & "' , '1','All' "

            Dim dtClosing As DataTable
            Dim _objdaltemp As New DALReports
            dtClosing = _objdaltemp.GetDataTable(selectSql, trans, CommandType.Text)


            Dim dtPhysicalItems As DataTable

            ' Collects the product ids in all of the shop's open audits, to find stocked items the
            ' count did not cover.
            stockSQL = "SELECT     tblPhysicalInventoryItems.Product_Item_ID " _
                    & " FROM         tblPhysicalInventoryChecks INNER JOIN tblPhysicalInventoryItems ON tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id and  tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id " _
                    & " WHERE     (tblPhysicalInventoryChecks.shop_id = " & objPhyInvChecks.ShopID & ") AND (tblPhysicalInventoryChecks.status = N'Open') "
            Dim objDalReport As New DALReports

            dtPhysicalItems = objDalReport.GetDataTable(stockSQL, trans, CommandType.Text)

            ' Any earlier key is dropped and Product_Item_ID becomes the primary key. If two open
            ' audits of the shop share a product, adding the key throws and the whole save rolls
            ' back.
            If dtPhysicalItems.Constraints.Contains("PK_SKUID") Then
                dtPhysicalItems.Constraints.Remove("PK_SKUID")
                dtPhysicalItems.Constraints.Clear()
            End If
            dtPhysicalItems.Constraints.Add("PK_SKUID", dtPhysicalItems.Columns("Product_Item_ID"), True)


            Application.DoEvents()
            Application.DoEvents()

            ' This progress form has one step per closing row.
            frmProgress = ShowProgressBar_Dynamic("frmPhysicalAudit", dtClosing.Rows.Count, "Executing SP")
            frmProgress.Show()

            ' The fill-in runs only when the procedure returns more rows than the open audits
            ' hold. With 120 closing rows and 100 audit items it runs; with 100 and 100 it is
            ' skipped.
            If dtClosing.Rows.Count - dtPhysicalItems.Rows.Count > 0 Then  'insert in tblphysicalinventoryitems
                ' The new rows reuse the grid layout, plus price columns that are bulk-copied
                ' directly.
                Dim dtBCOpening As DataTable = objPhyInvChecks.DetailTable.Clone

                dtBCOpening.Columns.Add("Product_Price", GetType(System.Double))
                dtBCOpening.Columns.Add("Cost_Price", GetType(System.Double))

                Dim drBCOpening As DataRow
                Dim IsFound As Boolean

                For Each drClose As DataRow In dtClosing.Rows
                    IsFound = False
                    Application.DoEvents()
                    Application.DoEvents()

                    frmProgress.PB.Value += 1
                    ' Select scans the audit items for this product; any match means the item was
                    ' counted and needs no added row.
                    Dim rows() = dtPhysicalItems.Select(" Product_Item_ID = " & drClose("Product_Item_ID"))
                    If rows.Length > 0 Then
                        IsFound = True
                    End If
                    If IsFound = False Then
                        drBCOpening = dtBCOpening.NewRow
                        ' Setting System and Physical both to ClosingQty gives a zero difference.
                        ' For ClosingQty 7, the update sets closing_inv to 7, leaves quantity
                        ' unchanged and creates no wastage row; NULL becomes 0.
                        drBCOpening("System Qty") = IIf(IsDBNull(drClose("ClosingQty")), 0, drClose("ClosingQty"))
                        drBCOpening("Physical Qty") = IIf(IsDBNull(drClose("ClosingQty")), 0, drClose("ClosingQty"))
                        drBCOpening("Remarks") = ""
                        drBCOpening("Product_Item_ID") = drClose("Product_Item_ID")

                        ' The price comes from the dtPrices table loaded by Add, and dtPrices is
                        ' Nothing unless Add ran first on this instance.
                        drPrice = dtPrices.Rows.Find(drClose("Product_Item_ID"))
                        If Not drPrice Is Nothing Then

                            drBCOpening("Product_Price") = drPrice("Product_Price")
                            drBCOpening("cost_price") = drPrice("cost_price")
                        Else
                            drBCOpening("Product_Price") = 0
                            drBCOpening("cost_price") = 0
                        End If

                        dtBCOpening.Rows.Add(drBCOpening)
                        IsFound = False
                    End If
                Next
                'Adds Shop_ID column to dt which was deleted previously
                If Not dtBCOpening.Columns.Contains("Shop_ID") Then
                    dtBCOpening.Columns.Add("Shop_ID", GetType(Integer), objPhyInvChecks.ShopID)
                End If
                If Not dtBCOpening.Columns.Contains("Display_Item") Then
                    ' The added rows are marked with 0, while counted items carry 1. An existing
                    ' Display_Item column is redefined as the constant 0 as well.
                    dtBCOpening.Columns.Add("Display_Item", GetType(Integer), "0")
                Else
                    dtBCOpening.Columns("Display_Item").Expression = "0"
                End If

                ' The rows take the id of the header that Add just created, or the continued
                ' audit's PCheckID when none was created; with the field 0 and PCheckID 42, they
                ' get 42.
                dtBCOpening.Columns("pcheck_id").Expression = IIf(CurrentPhysicalAuditID = 0, objPhyInvChecks.PCheckID, CurrentPhysicalAuditID)

                ' The same AutoID merge as in Add supplies pcheck_items_id when logging is on.
                If LoggingRequired = True Then
                    Dim dtPhysicalAudit As DataTable = dtBCOpening.Clone
                    Dim MaxID As Integer = New DALReports().GetMaxID("tblphysicalinventoryitems", "pcheck_items_id", objPhyInvChecks.ShopID, trans)

                    Dim col As New Data.DataColumn
                    col.ColumnName = "AutoID"
                    col.DataType = GetType(Integer)
                    col.AutoIncrement = True
                    col.AutoIncrementSeed = MaxID
                    col.AutoIncrementStep = 1
                    dtPhysicalAudit.Columns.Add(col)

                    dtPhysicalAudit.Merge(dtBCOpening, True, MissingSchemaAction.AddWithKey)

                    dtBCOpening = dtPhysicalAudit
                End If

                'saving opening balance
                Dim bulkCopy As New SqlClient.SqlBulkCopy(trans.Connection, SqlClient.SqlBulkCopyOptions.FireTriggers, trans)
                ' The bulk copy runs on the transaction's own connection so the added rows commit
                ' or roll back with the save. Charge To is not mapped here.
                bulkCopy.DestinationTableName = "tblphysicalinventoryitems"
                If LoggingRequired = True Then
                    bulkCopy.ColumnMappings.Add("AutoID", "pcheck_items_id")
                End If
                bulkCopy.ColumnMappings.Add("pcheck_id", "pcheck_id")
                bulkCopy.ColumnMappings.Add("Shop_ID", "shop_id")
                bulkCopy.ColumnMappings.Add("Product_Item_ID", "Product_Item_ID")
                bulkCopy.ColumnMappings.Add("[System Qty]", "System_Quantity")
                bulkCopy.ColumnMappings.Add("[Physical Qty]", "Physical_Quantity")
                bulkCopy.ColumnMappings.Add("Remarks", "comments")
                bulkCopy.ColumnMappings.Add("Display_Item", "Display_Item")
                bulkCopy.ColumnMappings.Add("Product_Price", "Product_price")
                bulkCopy.ColumnMappings.Add("Cost_Price", "cost_price")
                Try
                    bulkCopy.BulkCopyTimeout = 90000
                    bulkCopy.BatchSize = 1
                    bulkCopy.WriteToServer(dtBCOpening)
                Catch ex As Exception
                    Throw ex
                Finally
                    bulkCopy.Close()
                End Try

            End If
            frmProgress.Dispose()

            Application.DoEvents()
            Application.DoEvents()

            ' For every item row of this audit, closing_inv becomes the physical count and
            ' quantity moves by physical minus system. For example, System 10, Physical 8 and a
            ' current quantity of 11 give quantity 9 and closing_inv 8. The shop and audit
            ' conditions sit in the join, so items of other audits are untouched.
            stockSQL = " UPDATE tblshopproductinventory " _
                 & "SET closing_inv = physical_quantity, " _
                 & "quantity = quantity + (physical_quantity - system_quantity) " _
                 & "FROM tblshopproductinventory INNER JOIN  tblphysicalinventoryitems " _
                 & "ON tblshopproductinventory.product_item_id = tblphysicalinventoryitems.product_item_id " _
                     & "AND tblshopproductinventory.shop_id = tblphysicalinventoryitems.shop_id " _
                 & "AND  tblshopproductinventory.shop_id = " & objPhyInvChecks.ShopID _
                 & " And pCheck_id = " & objPhyInvChecks.PCheckID

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, stockSQL)

            objPhyInvChecks.ActivityLog.SQLType = "UPDATE"
            objPhyInvChecks.ActivityLog.TableName = "tblshopproductinventory"
            objPhyInvChecks.ActivityLog.SQL = stockSQL
            UtilityDAL.BuildSQLLog(objPhyInvChecks.ActivityLog, trans)

            'Adding Wastages
            UpdateShopWastage(objPhyInvChecks, objPhyInvChecks.CheckDate, trans)

            ' This closes every check of the shop, not only the one just implemented, so no open
            ' audit of the shop remains afterwards.
            stockSQL = "UPDATE tblPhysicalInventoryChecks " _
                       & " SET status = 'Close' " _
                       & " WHERE shop_id = " & objPhyInvChecks.ShopID

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, stockSQL)

            objPhyInvChecks.ActivityLog.SQLType = "UPDATE"
            objPhyInvChecks.ActivityLog.TableName = "tblPhysicalInventoryChecks"
            objPhyInvChecks.ActivityLog.SQL = stockSQL
            UtilityDAL.BuildSQLLog(objPhyInvChecks.ActivityLog, trans)
        Catch ex As Exception
            Throw ex
        Finally
            frmProgress.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the wastage_id named 'PhyInv Wastage', creating it when missing, then writes one
    ''' tblShopWastageDetails row for each audit item whose System and Physical quantities differ.
    ''' Qty is System minus Physical, so 10 and 8 give 2, and 5 and 7 give -2.
    ''' </summary>
    Function UpdateShopWastage(ByVal objPhyInvChecks As Model.PhysicalInventoryChecks, ByVal dtCheckDate As DateTime, ByVal trans As SqlTransaction) As Boolean
        Try

            Dim strSql As String
            strSql = "SELECT wastage_id FROM tblDefWastages  WHERE field_name ='PhyInv Wastage'"

            Dim dt As DataTable
            Dim dalRep As New DALReports
            Dim wastageId As Integer

            dt = dalRep.GetDataTable(strSql, trans, CommandType.Text)

            ' The first matching row's id is used when the name exists more than once.
            If dt.Rows.Count > 0 Then
                wastageId = dt.Rows(0)(0)
            Else
                ' When the name does not exist, the row is inserted and the id is read back with
                ' SCOPE_IDENTITY in the same batch; ExecuteScaler returns the first result.
                strSql = "INSERT INTO tblDefWastages (Field_Code, Field_Name) values ('123', 'PhyInv Wastage') Select SCOPE_IDENTITY() select SCOPE_IDENTITY()"
                Dim varWastageID As Object = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql)
                wastageId = Convert.ToInt32(varWastageID)

                strSql = "INSERT INTO tblDefWastages (wastage_id , Field_Code, Field_Name) values (" & wastageId & " ,'123', 'PhyInv Wastage') Select Ident_Current('tblDefWastages')"
                objPhyInvChecks.ActivityLog.SQLType = "INSERT"
                objPhyInvChecks.ActivityLog.TableName = "tblDefWastages"
                objPhyInvChecks.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objPhyInvChecks.ActivityLog, trans)
            End If

            ' dtCheckDate is pasted in through its default string form for the current culture, so
            ' SQL Server must be able to parse that format for both the Dated value and the
            ' comment text.
            strSql = "INSERT INTO tblShopWastageDetails (Shop_ID, wastage_id, Product_Item_ID, Dated, Qty, Comments) " _
                     & "select " & objPhyInvChecks.ShopID & "," & wastageId & ", Product_item_ID ,'" & dtCheckDate _
                     & "' , System_Quantity - Physical_Quantity ,  'Physical Audit Wastage Dated " & dtCheckDate _
                     & "' from  tblphysicalInventoryItems where pcheck_ID = " & objPhyInvChecks.PCheckID _
                     & " and Shop_id = " & objPhyInvChecks.ShopID _
                     & " and System_Quantity - Physical_Quantity  <> 0"

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

            ' Builds the same statement text again for the log entry that follows.
            strSql = "INSERT INTO tblShopWastageDetails (Shop_ID, wastage_id, Product_Item_ID, Dated, Qty, Comments) " _
                         & "select " & objPhyInvChecks.ShopID & "," & wastageId & ", Product_item_ID ,'" & dtCheckDate _
                         & "' , System_Quantity - Physical_Quantity ,  'Physical Audit Wastage Dated " & dtCheckDate _
                         & "' from  tblphysicalInventoryItems where pcheck_ID = " & objPhyInvChecks.PCheckID _
                         & " and Shop_id = " & objPhyInvChecks.ShopID _
                         & " and System_Quantity - Physical_Quantity  <> 0"

            objPhyInvChecks.ActivityLog.SQLType = "INSERT"
            objPhyInvChecks.ActivityLog.TableName = "tblShopWastageDetails"
            objPhyInvChecks.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objPhyInvChecks.ActivityLog, trans)

        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Compares rows from the audit grid with stored shop inventory and returns three tables.
    ''' Inv_Difference holds items in both, with Difference equal to grid System Qty minus stored
    ''' quantity after CInt; 10 and 7 give 3. Not_In_Shop holds grid items with no stored match.
    ''' Not_In_PhyAudit holds stored items missing from the grid.
    ''' </summary>
    Function DisplayPhysicalInvDifference(ByVal intShopId As Integer, ByVal strSelectLineItemIds As String, ByVal dtRecords As DataTable) As DataSet

        Dim dtGetAllProducts As New DataTable

        Dim dtInvDifference As New DataTable("Inv_Difference")
        Dim dsInvDifference As New DataSet

        Dim col1 As New DataColumn("Product_Item_Id")
        Dim col2 As New DataColumn("Product Code")
        Dim col3 As New DataColumn("System Qty", GetType(System.Double))
        Dim col4 As New DataColumn("Shop Qty", GetType(System.Double))
        Dim col5 As New DataColumn("Difference", GetType(System.Double))

        Dim colNotInShopProdInv1 As New DataColumn("Product_Item_Id")
        Dim colNotInShopProdInv2 As New DataColumn("Product Code")

        Dim colNotInPhyAudit1 As New DataColumn("Product_Item_Id")
        Dim colNotInPhyAudit2 As New DataColumn("Product Code")

        dtInvDifference.Columns.Add(col1)
        dtInvDifference.Columns.Add(col2)
        dtInvDifference.Columns.Add(col3)
        dtInvDifference.Columns.Add(col4)
        dtInvDifference.Columns.Add(col5)

        Dim dtNotInShopProdInv As New DataTable("Not_In_Shop")
        dtNotInShopProdInv.Columns.Add(colNotInShopProdInv1)
        dtNotInShopProdInv.Columns.Add(colNotInShopProdInv2)

        Dim dtNotInPhyAudit As New DataTable("Not_In_PhyAudit")
        dtNotInPhyAudit.Columns.Add(colNotInPhyAudit1)
        dtNotInPhyAudit.Columns.Add(colNotInPhyAudit2)

        Dim dataAdaptor As SqlClient.SqlDataAdapter

        Try
            Dim strSql As String

            strSql = "SELECT tblProductItem.Product_Item_ID, "

            If GetSystemConfigurationValue("product_code_only") = True Then
                strSql = strSql & "tblDefProducts.Product_number AS [Product Code], "
            Else
                strSql = strSql & "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
            End If


            ' With line item ids given, the filter is on line_item_id and shop_id is not tested,
            ' so inventory rows of any shop for those products can come back. With a blank list,
            ' all of this shop's inventory is used.
            strSql = strSql & "tblDefProducts.item_name AS prodname, tblDefSizes.field_code , tblDefCombinitions.field_name AS combname, " _
                           & " tblShopProductInventory.quantity" _
                           & " FROM tblShopProductInventory" _
                           & " INNER JOIN tblDefCombinitions " _
                           & "INNER JOIN tblDefSizes " _
                           & "INNER JOIN tblProductItem " _
                           & "ON tblDefSizes.size_id = tblProductItem.Size_ID " _
                           & "ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID" _
                           & " ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " _
                           & "  RIGHT OUTER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " _
                           & " WHERE " & IIf(strSelectLineItemIds.Trim <> "", " tblDefProducts.line_item_id IN (" _
                           & strSelectLineItemIds & ") ", " tblShopProductInventory.shop_id = " & intShopId) _
                           & " AND tblDefProducts.status = 1 " _
                           & "  " _
                           & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"


            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dataAdaptor.Fill(dtGetAllProducts)

            For Each drd As DataRow In dtRecords.Rows

                ' When several stored rows match, the first supplies the shop quantity.
                Dim drs() As DataRow = dtGetAllProducts.Select("Product_item_id = " & drd("Product_Item_Id"))

                If drs.Length > 0 Then

                    Dim dr As DataRow = dtInvDifference.NewRow
                    dr("Product_Item_Id") = drd("Product_Item_Id")
                    dr("Product Code") = drd("Product Code")
                    dr("System Qty") = drd("System Qty")
                    dr("Shop Qty") = drs(0)("quantity")
                    ' CInt rounds each side to a whole number before subtracting, with halves
                    ' going to the even number, so 2.5 counts as 2.
                    dr("Difference") = CInt(drd("System Qty")) - CInt(drs(0)("quantity"))
                    dtInvDifference.Rows.Add(dr)
                Else
                    Dim drNotInShopProdInv As DataRow = dtNotInShopProdInv.NewRow
                    drNotInShopProdInv("Product_Item_Id") = drd("Product_Item_Id")
                    drNotInShopProdInv("Product Code") = drd("Product Code")
                    dtNotInShopProdInv.Rows.Add(drNotInShopProdInv)
                End If
            Next

            For Each drs As DataRow In dtGetAllProducts.Rows

                ' The RIGHT OUTER JOIN returns products with no items, with a NULL
                ' Product_Item_Id; these rows are skipped because they cannot be matched by id.
                If Not IsDBNull(drs("Product_Item_Id")) Then
                    Dim drd() As DataRow = dtRecords.Select("Product_item_id = " & drs("Product_Item_Id"))
                    If drd.Length <= 0 Then
                        Dim drNotInPhyAudit As DataRow = dtNotInPhyAudit.NewRow
                        drNotInPhyAudit("Product_Item_Id") = drs("Product_Item_Id")
                        drNotInPhyAudit("Product Code") = drs("Product Code")
                        dtNotInPhyAudit.Rows.Add(drNotInPhyAudit)
                    End If
                End If
            Next


            dsInvDifference.Tables.Add(dtInvDifference)
            dsInvDifference.Tables.Add(dtNotInShopProdInv)
            dsInvDifference.Tables.Add(dtNotInPhyAudit)

            Return dsInvDifference


        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Makes stored shop quantities agree with the grid's System Qty inside one transaction. A row
    ''' is rewritten when its stored quantity differs from System Qty rounded to 2 places; for
    ''' example, stored 4.5 against 5 is updated to 5.
    ''' </summary>
    Function ReIndexShop(ByVal dtPhyInvItems As DataTable, ByVal intShopId As Integer) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim tran As SqlTransaction = conn.BeginTransaction

        Try
            Dim strSql As String
            Dim stockInHand As Double
            Dim drStockInShop As DataRow
            Dim drPhysicalAudit As DataRow

            For Each drPhysicalAudit In dtPhyInvItems.Rows

                strSql = "select quantity from tblShopProductInventory " _
                        & " Where shop_id = " & intShopId _
                        & " and product_item_id = " & drPhysicalAudit("product_item_id")

                ' A missing inventory row reads as quantity 0; the UPDATE for such an item then
                ' changes no rows, because nothing is inserted.
                drStockInShop = New DALReports().ReturnDataRow(strSql, tran)

                If Not drStockInShop Is Nothing Then
                    stockInHand = drStockInShop(0)
                Else
                    stockInHand = 0
                End If

                ' The stored value is compared without rounding, so stored 5.004 against System
                ' Qty 5 is rewritten to the unrounded grid value.
                If stockInHand <> Math.Round(CDbl(drPhysicalAudit("System Qty")), 2) Then

                    strSql = "Update tblShopProductInventory set " _
                             & " quantity = " & drPhysicalAudit("System Qty") _
                             & " Where shop_id = " & intShopId _
                             & " and product_item_id = " & drPhysicalAudit("product_item_id")

                    SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql)

                End If

            Next

            ' A fresh model supplies the ActivityLog. The SQL log receives the last statement text
            ' built in the loop, once, followed by the 'Shop Re-Index' activity entry.
            Dim objPhyInvChecks As New Model.PhysicalInventoryChecks
            objPhyInvChecks.ActivityLog.SQLType = "UPDATE"
            objPhyInvChecks.ActivityLog.TableName = "tblShopProductInventory"
            objPhyInvChecks.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objPhyInvChecks.ActivityLog, tran)
            objPhyInvChecks.ActivityLog.FormAction = "Shop Re-Index"
            UtilityDAL.BuildActivityLog(objPhyInvChecks.ActivityLog, tran)

            ' All quantity updates commit together; any error rolls them all back and is rethrown.
            tran.Commit()

            Return True

        Catch ex As System.Exception
            tran.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the check_date of the shop's open audit, or today's date when no open audit exists.
    ''' If several are open, the first row returned is used.
    ''' </summary>
    Shared Function GetPhysicalAuditDate(ByVal intShopId As Integer) As DateTime
        Try
            Dim objDate As Object
            Dim strSql As String = "SELECT check_date FROM tblPhysicalInventoryChecks " _
                                   & " WHERE status = 'Open'  AND shop_id = " & intShopId

            objDate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql)
            If objDate Is Nothing Then
                Return Date.Today.Date
            Else
                Return objDate
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the shop's physical_audit_implement setting and converts it implicitly to Boolean. A
    ''' missing row gives Nothing, which converts to False.
    ''' </summary>
    Function CanImplementPhysicalAudit(ByVal intShopID As Integer) As Boolean
        Try
            Dim sqlStr As String = "SELECT config_value FROM tblShopConfiguration " _
                                    & " WHERE config_name = 'physical_audit_implement' AND shop_id = " & intShopID
            Dim varAllow As Boolean = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sqlStr)
            Return varAllow
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Delegates to AtsInventorySnapshotDal.GetRecords with the stock date at 11:59:59 PM, the shop
    ''' and a current-price filter. Any error is swallowed and the function returns Nothing.
    ''' </summary>
    Function GetClosingStockByDate_SP_Stock(ByVal intShopId As Integer, ByVal dtStockDate As DateTime) As DataTable
        Try
            Dim objAtsSnapshot As New AtsInventorySnapshotDal
            Return objAtsSnapshot.GetRecords(dtStockDate.Date & " 11:59:59 PM", intShopId, " tblDefProductPrice.end_date Is Null", "PhyAudit", False)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds the same starting grid rows as GetAllProducts, but WhereString replaces the line-item
    ''' filter. WhereString must be a complete SQL condition such as tblDefProducts.line_item_id =
    ''' 3, which is appended after AND. The exact text "AND tblDefProductPrice.end_date Is Null" is
    ''' dropped because that condition is already present.
    ''' </summary>
    Function GetAllProductsFromSearchLoader(ByVal WhereString As String, ByVal ShopID As Integer) As DataTable
        Dim dtFrom As DataTable
        Dim dataAdaptor As SqlClient.SqlDataAdapter
        Try
            Dim strSql As String

            strSql = "SELECT tblProductItem.Product_Item_ID, "

            If GetSystemConfigurationValue("product_code_only") = True Then
                strSql = strSql & "tblDefProducts.Product_number AS [Product Code], "
            Else
                strSql = strSql & "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], "
            End If

            strSql = strSql & " tblDefProducts.item_name AS [Product Name], " _
                 & " tblDefSizes.field_name As [Size], " _
                 & " tblDefCombinitions.field_name AS Colour, ISNULL(tblShopProductInventory.quantity, 0) As [System Qty], " _
                 & " Convert(numeric(12,4), 0) AS [Physical Qty], tblShopProductInventory.quantity * - 1 AS [Qty Difference], " _
                 & " 'PhyInv Wastage' AS [Charge To], tblDefProductPrice.product_price As [Rate], " _
                 & " ROUND(((tblShopProductInventory.quantity * - 1) * tblDefProductPrice.product_price), 2) AS Amount, " _
                 & " ' ' AS Remarks, tblProductItem.Product_Item_ID AS Expr1, tblDefProducts.Product_number [Product No], " _
                 & " 0 as pcheck_id, Cast('0' AS numeric(10, 0)) as pcheck_items_id,'Add' as actionType " _
                 & " , 0 As Action" _
                 & " FROM tblShopProductInventory INNER JOIN tblDefCombinitions " _
                 & " INNER JOIN tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " _
                 & " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID ON  " _
                 & " tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProductPrice ON  " _
                 & " tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id RIGHT OUTER JOIN tblDefProducts ON  " _
                 & " tblProductItem.Product_ID = tblDefProducts.product_id " _
                 & " WHERE tblDefProducts.status = 1 " _
                 & " AND tblShopProductInventory.shop_id =  " & ShopID _
                 & " AND tblDefProductPrice.end_date IS NULL " _
                 & IIf(WhereString.Trim = "AND tblDefProductPrice.end_date Is Null", "", " AND " & WhereString) _
                 & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code," _
                 & " tblDefCombinitions.sort_order, tblDefCombinitions.field_code "
            ' The adapter opens its own connection outside any transaction.
            dataAdaptor = New SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dtFrom = New DataTable
            dataAdaptor.Fill(dtFrom)
            Return dtFrom

        Catch ex As Exception
            Throw ex
        Finally
            dataAdaptor = Nothing
        End Try
    End Function

#End Region

End Class
