Imports Model
Imports System.Data.SqlClient
Imports Utility

''' <summary>
''' Reads and writes STR records in SQL Server (tblStrs, tblStrItems, tblStrItemAdjustment, shop
''' inventory and wastage tables) by building SQL text and running it through SQLHelper or
''' DALReports. Writes run inside a SqlTransaction, and each statement is passed to
''' UtilityDAL.BuildSQLLog and usually UtilityDAL.BuildActivityLog on that same transaction, so the
''' log rows commit or roll back with the data. DispatchUpdate does most of the work: for Dispatch
''' and Receive it first calls CheckAlowingOfTransactionConcernsToPhysicalAuditDate, which sets the
''' instance flags blnChargeWastage and blnAllowSaving. It then moves stock either through shop
''' inventory or through wastage, using proPhysicalInvWastageID and InsertWastageDetails, and in
''' Adjustment mode it can call InsertStrChain to create follow-on STRs. The read methods fill
''' DataTables or readers from their own connection strings.
''' </summary>
Public Class STRProcessDAL
    Private _QtyBefore As Integer
    ''' <summary>
    ''' Set by CheckAlowingOfTransactionConcernsToPhysicalAuditDate and read by DispatchUpdate. When
    ''' True, quantities are booked against tblShopWastage instead of tblShopProductInventory.
    ''' Because it is an instance field, the value from the last check stays on the object until the
    ''' next check runs.
    ''' </summary>
    Private blnChargeWastage As Boolean
    ''' <summary>
    ''' Set to True by CheckAlowingOfTransactionConcernsToPhysicalAuditDate on every path that does
    ''' not throw, and set to True directly by DispatchUpdate for modes other than Dispatch and
    ''' Receive.
    ''' </summary>
    Private blnAllowSaving As Boolean

#Region "Validation"
    ''' <summary>
    ''' Validate the data befor save.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function IsValidateForSave(ByVal ObjCustomer As Customer) As Boolean

    End Function
    ''' <summary>
    ''' Validate the data befor Delete.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function IsValidateForDelete(ByVal objEmployeeType As Model.EmployeeType) As Boolean

    End Function

#End Region


    ''' <summary>
    ''' Functions retrieves the data of the given select statement.
    ''' </summary>
    ''' <param name="SQL">Sql string parameters</param>
    ''' <returns>ADO.Net DataTable</returns>
    Public Function GetAll(Optional ByVal SQL As String = "") As DataTable
        'Here object con of SqlConnection class is created with the connection string
        'which is used for providing connection between application and database
        Dim con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        'Here a SqlCommand class object cmd is created with the given select statement.
        Dim cmd As SqlCommand = New SqlCommand(SQL)
        ' Declared before the Try and set to Nothing so that the Finally block can refer to it
        ' even when an exception is thrown before the adapter is created.
        Dim dad As SqlDataAdapter = Nothing

        ' The Finally below closes and disposes the connection whether the fill succeeds or
        ' throws, so no connection is left open by this call.
        Try

            ' A 300-second timeout replaces the SqlCommand default of 30 seconds, which leaves
            ' room for long report-style selects passed in by callers.
            cmd.CommandTimeout = 300
            'Assign the connection to the command
            cmd.Connection = con
            'Allows data to be exchanged
            dad = New SqlDataAdapter
            'get the data from sql to DataTable
            dad.SelectCommand = cmd
            ' The DataTable is created unnamed, so callers get a table whose TableName is empty.
            Dim dt As New DataTable
            ' Fill opens the closed connection itself and closes it again when done, so the State
            ' check in Finally normally finds it already closed. With the default empty SQL the
            ' command has no text and Fill throws, so callers must pass a statement.
            dad.Fill(dt)
            ' Returns the filled table. A select that matches no rows still returns a table with
            ' its columns and zero rows.
            Return dt

        Catch ex As SqlException
            ' SQL errors are rethrown unchanged. Callers see the original SqlException, with no
            ' wrapping or logging here.
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            'Dataadapter object is set to nothing for Garbage Collector
            dad = Nothing
            'Close the connection
            If con.State = ConnectionState.Open Then
                ' Closing is only attempted when the connection is open, which covers an exception
                ' thrown after Fill opened it.
                con.Close()
            End If
            ' Dispose runs on every path and releases the connection back to the pool.
            con.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Functions retrieves the adjustment data of the given select statement.
    ''' </summary>
    ''' <param name="SQL">Sql string parameters</param>
    ''' <returns>ADO.Net DataTable</returns>
    Public Function GetAllAdjustment(Optional ByVal SQL As String = "") As DataTable
        'Here object con of SqlConnection class is created with the connection string
        'which is used for providing connection between application and database
        Dim con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        'Here a SqlCommand class object cmd is created with the given select statement.
        Dim cmd As SqlCommand = New SqlCommand(SQL)
        ' GetAllAdjustment repeats the GetAll steps exactly: same timeout, same adapter fill and
        ' same cleanup. The two differ only in name, so a change to one should be mirrored in the
        ' other.
        Dim dad As SqlDataAdapter = Nothing

        ' As in GetAll, the Finally block closes and disposes the connection even when Fill fails.
        Try

            ' Same 300-second limit as GetAll, applied to the adjustment select passed by the
            ' caller.
            cmd.CommandTimeout = 300
            'Assign the connection to the command
            cmd.Connection = con
            'Allows data to be exchanged
            dad = New SqlDataAdapter
            'get the data from sql to DataTable
            dad.SelectCommand = cmd
            ' The result table is unnamed, matching GetAll.
            Dim dt As New DataTable
            ' Fill opens and closes the connection on its own; an empty SQL string makes it throw.
            dad.Fill(dt)
            Return dt

        Catch ex As SqlException
            ' SQL errors propagate unchanged to the caller.
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            'Dataadapter object is set to nothing for Garbage Collector
            dad = Nothing
            'Close the connection
            If con.State = ConnectionState.Open Then
                ' Only an open connection is closed; Dispose follows on every path.
                con.Close()
            End If
            ' Releases the connection whether or not the fill succeeded.
            con.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Functions provides the Delivery Mode Data.
    ''' </summary>
    ''' <param name="SQL">Sql string parameters</param>
    ''' <returns>DataTable consist of Data</returns>
    Public Function GetDeliveryMedia(Optional ByVal SQL As String = "") As DataTable

        ' Declared without an initial value; it is assigned inside the Try before any use.
        Dim dad As SqlDataAdapter
        Try

            ' The query is fixed. It returns delivery media names with their IDs, ordered first by
            ' sort_order and then alphabetically by field_name, which gives a stable order for
            ' list controls.
            Dim sql1 As String = "SELECT field_name, Delivery_Media_ID From cboDeliveryMedia ORDER BY sort_order, field_name"
            ' An adapter built from a connection string creates and manages its own connection, so
            ' no explicit open or close is needed here.
            dad = New SqlDataAdapter(sql1, SQLHelper.CON_STR)

            ' The table is named with the KEY_DeliveryMedia enum text, so code that stores or
            ' looks up tables by that key finds it under that name.
            Dim dt As New DataTable(EnumHashTableKeyConstants.KEY_DeliveryMedia.ToString())
            dad.Fill(dt)
            ' Returns the media list, with zero rows when cboDeliveryMedia is empty.
            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Only the local reference is cleared; the adapter's connection was already closed by
            ' Fill.
            dad = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Functions Updates Comments Functionality .
    ''' </summary>
    ''' <param name="objSTRProcess">Model STRProcess consist of Data</param>
    ''' <returns>Confirmation Report  True or False </returns>
    Public Function UpdateComments(ByVal objSTRProcess As Model.STRProcess)

        'Comments,ActivityLog
        Dim conn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        ' The connection is opened before the Try, so a failure to open throws straight to the
        ' caller and never reaches the rollback code.
        conn.Open()
        ' One transaction covers the update and both log writes, so either all three persist or
        ' none do.
        Dim Trans As SqlClient.SqlTransaction = conn.BeginTransaction
        Try
            ' update the comments to Table tblStrs
            Dim strsql As String = " Update tblStrs Set  Comments = '" & Replace(objSTRProcess.StrComments.ToString, "'", "''") & "' WHERE STR_ID = " & objSTRProcess.STRID
            ' ExecuteScaler is used to run a plain UPDATE; its return value is ignored. Single
            ' quotes in the comment text were doubled above, so text containing an apostrophe
            ' stays inside the SQL literal.
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strsql)
            ' These SQL-log fields must be filled before BuildSQLLog is called, because that call
            ' reads them from the shared ActivityLog object.
            objSTRProcess.ActivityLog.SQLType = "UPDATE"
            objSTRProcess.ActivityLog.TableName = "tblStrs"
            objSTRProcess.ActivityLog.SQL = strsql
            objSTRProcess.ActivityLog.UserID = objSTRProcess.CurrentUserID
            ' ShopIDList is cleared explicitly, so an earlier value left on the same ActivityLog
            ' is not logged with this update.
            objSTRProcess.ActivityLog.ShopIDList = ""
            UtilityDAL.BuildSQLLog(objSTRProcess.ActivityLog, Trans)
            ' FormAction, LogRef and RefType are set only now because only BuildActivityLog uses
            ' them; LogRef ties the activity entry to the STR_ID that was updated.
            objSTRProcess.ActivityLog.FormAction = "UPDATE"
            objSTRProcess.ActivityLog.LogRef = objSTRProcess.STRID
            objSTRProcess.ActivityLog.RefType = "STR_ID"
            ' Passing Trans makes the activity-log insert part of the same transaction as the
            ' update.
            UtilityDAL.BuildActivityLog(objSTRProcess.ActivityLog, Trans)
            ' Commit happens only after the update and both logs succeed.
            Trans.Commit()
            ' The function declares no return type, so True is returned as an Object; on failure
            ' it throws instead of returning False.
            Return True

        Catch ex As SqlException
            ' Rollback undoes the update and any log rows written before the error, and the
            ' exception is then rethrown.
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ' Closing in Finally releases the connection after either a commit or a rollback.
            conn.Close()
            Trans = Nothing
        End Try


    End Function


    ''' <summary>
    ''' Functions Updates Dispatch  and Receive Dates .
    ''' </summary>
    ''' <param name="objSTRProcess">Model STRProcess consist of Data</param>
    ''' <returns>Confirmation Report  True or False </returns>
    Public Function UpdateDates(ByVal objSTRProcess As Model.STRProcess)

        ' Same transaction pattern as UpdateComments: open, begin, run the update and logs, then
        ' commit or roll back.
        Dim conn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        ' Opened outside the Try, so a connection failure is thrown before any transaction exists.
        conn.Open()
        ' The update and its two log entries share this transaction.
        Dim Trans As SqlClient.SqlTransaction = conn.BeginTransaction
        Try
            ' update the dispatch and receive dates in Table tblStrs
            Dim strsql As String = " Update tblStrs Set  tblStrs.dispatch_date= '" & objSTRProcess.DispatchedDate.ToString("yyyy-MM-dd") & "', tblStrs.receive_date= '" & objSTRProcess.ReceiveDate.ToString("yyyy-MM-dd") & "' WHERE STR_ID = " & objSTRProcess.STRID

            ' Both dates are written as yyyy-MM-dd text, a format SQL Server reads the same way
            ' whatever the server's language settings, and both are written in one statement.
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strsql)
            objSTRProcess.ActivityLog.SQLType = "UPDATE"
            objSTRProcess.ActivityLog.TableName = "tblStrs"
            objSTRProcess.ActivityLog.SQL = strsql
            ' UserID, LogRef and RefType are not set here, so the SQL and activity logs carry
            ' whatever values the caller already placed on ActivityLog.
            UtilityDAL.BuildSQLLog(objSTRProcess.ActivityLog, Trans)
            objSTRProcess.ActivityLog.FormAction = "UPDATE"
            UtilityDAL.BuildActivityLog(objSTRProcess.ActivityLog, Trans)

            ' The dates and logs become visible together only at this commit.
            Trans.Commit()
            ' Like UpdateComments, the result is an untyped True; errors surface as exceptions.
            Return True

        Catch ex As SqlException
            ' Any failure rolls back the date update and partial log rows before rethrowing.
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ' The connection is closed on every path; Trans is then dropped.
            conn.Close()
            Trans = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Functions Display the Chain STR for str.
    ''' </summary>
    ''' <param name="ObjSTRProcess">Model STRProcess object consist of Data</param>
    ''' <returns>DataTable consist of Data</returns>
    Public Function GetSTRChainList(ByVal ObjSTRProcess As STRProcess) As DataTable

        ' The adapter is created inside the Try from the connection string and manages its own
        ' connection.
        Dim dad As SqlDataAdapter
        Try
            ' tblStrChain links an STR (str_id) to the STRs created from it (next_str_id). The
            ' join returns the number of each follow-on STR, and ORDER BY str_chain_id lists them
            ' in the order the links were inserted, as InsertStrChain does.
            Dim strsql1 As String = " SELECT  tblStrs.str_Number as [STR Number],tblStrChain.next_str_id as [Next Str ID] FROM tblStrs INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id  WHERE tblStrChain.str_id = " & ObjSTRProcess.STRID & " ORDER BY tblStrChain.str_chain_id "
            dad = New SqlDataAdapter(strsql1, SQLHelper.CON_STR)

            ' The table is named ChainSTR; with no links for the given STRID it comes back empty,
            ' not Nothing.
            Dim dt As New DataTable("ChainSTR")
            dad.Fill(dt)
            ' Returns one row per chain link, with columns STR Number and Next Str ID.
            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Clears the local reference; Fill already closed the connection.
            dad = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Functions Display the Current Status of str.
    ''' </summary>
    ''' <returns>DataTable consist of Data</returns>
    Public Function GetStatusList(ByVal strWhereClause As String) As DataTable

        ' Declared without a value and assigned in the Try.
        Dim dad As SqlDataAdapter
        Try
            ' The base select ends with a space, so the caller's clause can be appended directly.
            Dim strsql1 As String = "SELECT field_name, STRStatus_id From cboSTRStatus "
            ' strWhereClause is appended verbatim; pass an empty string for all statuses, or a
            ' full clause such as a WHERE or ORDER BY fragment.
            strsql1 = strsql1 + strWhereClause
            ' The connection is opened and closed by Fill through the adapter.
            dad = New SqlDataAdapter(strsql1, SQLHelper.CON_STR)

            ' The table is named StatusList and holds field_name and STRStatus_id pairs.
            Dim DT As New DataTable("StatusList")
            dad.Fill(DT)
            ' Returns the filtered statuses; a clause matching nothing yields an empty table.
            Return DT

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Only the reference is cleared; no connection remains open.
            dad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Functions Updates Cancels the STR.
    ''' </summary>
    ''' <param name="ObjModal">Model STRProcess consist of Data</param>
    ''' <returns>Confirmation Report  True or False</returns>
    Public Function CancelSTR(ByVal ObjModal As STRProcess) As Boolean
        ' Cancelling runs as one transaction over two updates, so an STR is never left with zeroed
        ' items but still open.
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        ' Opened before the Try; an open failure reaches the caller directly.
        Conn.Open()
        Dim Trans As SqlClient.SqlTransaction = Conn.BeginTransaction
        ' Reused for both statements; each is logged right after it runs.
        Dim STRSQL As String
        Try
            STRSQL = ""
            ' Every item line of the STR has its dispatched and received quantities set to zero.
            ' No inventory rows are touched here.
            STRSQL = " Update tblStrItems Set  Dispatch_Quantity = 0,  Receive_Quantity = 0  WHERE Str_ID = " & ObjModal.STRID
            ' ExecuteNonQuery runs the update with no parameters and a zero argument; the
            ' affected-row count is not checked.
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, STRSQL, Nothing, 0)
            ObjModal.ActivityLog.SQLType = "Update"
            ObjModal.ActivityLog.TableName = "tblStrs"
            ObjModal.ActivityLog.SQL = STRSQL
            ' The SQL log is written before the activity log; both use the same transaction.
            UtilityDAL.BuildSQLLog(ObjModal.ActivityLog, Trans)
            UtilityDAL.BuildActivityLog(ObjModal.ActivityLog, Trans)
            ' The header is closed with statuses Dispatched and Received and comment Canceled STR.
            ' Receive_Date is also taken from DispatchedDate, so both dates end up equal.
            STRSQL = " Update tblSTRs SET  STR_Status = 'Close',  Dispatch_Date = '" & Format(ObjModal.DispatchedDate, "yyyy-MM-dd") & "',  Dispatch_Status = 'Dispatched',  Receive_Date = '" & Format(ObjModal.DispatchedDate, "yyyy-MM-dd") & "',  Receive_Status = 'Received',  Comments = 'Canceled STR' WHERE STR_ID = " & ObjModal.STRID
            ' Second statement in the same transaction; if it fails, the item zeroing above is
            ' rolled back too.
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, STRSQL, Nothing, 0)
            ObjModal.ActivityLog.SQLType = "Update"
            ObjModal.ActivityLog.TableName = "tblStrs"
            ObjModal.ActivityLog.SQL = STRSQL
            ' ActivityLog is reused with the new SQL; other fields keep the values set for the
            ' first statement.
            UtilityDAL.BuildSQLLog(ObjModal.ActivityLog, Trans)
            UtilityDAL.BuildActivityLog(ObjModal.ActivityLog, Trans)
            ' Commits both updates and their four log writes together.
            Trans.Commit()
            ' True is returned only after a successful commit.
            Return True
        Catch ex As SqlException
            ' Rolls back both updates and any logs written before the error, then rethrows.
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            ' Closes only if still open, then disposes on every path.
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
            Conn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Functions Updates Dispatch Receive Functionality .
    ''' </summary>
    ''' <param name="MObjModal">Model STRProcess consist of Data</param>
    ''' <returns>Confirmation Report  True or False </returns>
    Public Function DispatchUpdate(ByVal MObjModal As List(Of STRProcess), ByVal strSTR_Status As String, ByVal shopID As Integer, ByVal dtCheckDate As Date, Optional ByVal ObjDataView As DataView = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        ' Reused for every statement the method builds; the last value is what each log call
        ' records.
        Dim strsql As String
        ' Either a new connection owned by this call or the connection of the caller's
        ' transaction.
        Dim conn As SqlClient.SqlConnection
        ' The name reads the other way round: False means this call created the transaction and
        ' must commit, roll back and close it; True means the caller owns it.
        Dim blnTransactionStarted As Boolean
        ' With no transaction passed in, the method opens its own connection and transaction and
        ' takes ownership of both.
        If trans Is Nothing Then
            conn = New SqlClient.SqlConnection(SQLHelper.CON_STR)
            conn.Open()
            trans = conn.BeginTransaction
            ' Marks ownership so the commit, rollback and close further down only happen for a
            ' transaction created here.
            blnTransactionStarted = False
        Else
            ' A caller-supplied transaction is joined: its connection is reused, and the caller
            ' decides on commit or rollback.
            conn = trans.Connection
            blnTransactionStarted = True
        End If

        ' Counts header updates. Because it is only incremented inside the first-item block, the
        ' tblSTRs header is updated once per call, using the first item's values.
        Dim UpdateCounter As Integer = 0
        ' Holds the first item's StrMasterID, which becomes the Str_ID for every item update or
        ' insert and for the final status update.
        Dim msta As String = ""
        Dim DifferenceQty As Double = 0
        Dim DispatchQty As Double = 0
        ' Final STR_Status written after a Receive. It starts as Close and switches to Adjustment
        ' as soon as any received quantity differs from the dispatched quantity.
        Dim receiptFinalStatus As String = "Close"
        ' Set in Adjustment mode when any item has a non-zero shop adjustment; it chooses between
        ' Inventory Update and Close for the header afterwards.
        Dim blnStrChainRequired As Boolean = False
        ' Set in Adjustment mode when any item's total is above zero; it triggers InsertStrChain
        ' after the loop.
        Dim blnNewSTRRequired As Boolean = False
        ' True when the first item's dispatch or receipt status is In Process. Stock and wastage
        ' moves for all items, and the final Receive status update, are then skipped, so only the
        ' STR rows are saved.
        Dim blnComplete As Boolean = False

        Try

            ' Only Dispatch and Receive are checked against the last closed physical inventory
            ' date. The check throws when a transaction on or before that date is not allowed, and
            ' the Catch blocks below then roll back an owned transaction.
            If strSTR_Status = "Dispatch" Or strSTR_Status = "Receive" Then
                CheckAlowingOfTransactionConcernsToPhysicalAuditDate(shopID, dtCheckDate, trans)
            Else
                ' Other modes skip the date check; blnChargeWastage is not reset here, so
                ' Adjustment-Dispatch uses whatever value the last check on this instance left.
                blnAllowSaving = True
            End If

            If blnAllowSaving = False Then
                Return False
            End If

            ' Each element is one item line of the same STR; the first element also supplies the
            ' header fields.
            For Each Obj As STRProcess In MObjModal

                ' Dispatch mode: header dispatch details, item quantities, then a decrease in the
                ' dispatch shop's stock or wastage.
                If strSTR_Status = "Dispatch" Then

                    'update str_tables
                    If UpdateCounter = 0 Then
                        ' Captured once from the first item and reused as the STR key for every
                        ' later item.
                        msta = Obj.StrMasterID
                        ' dispatch_delivery_media is resolved inside the UPDATE by a subquery on
                        ' the delivery mode name; a name with no match stores NULL. Text values
                        ' have their quotes doubled, while the user ID is written as a quoted
                        ' literal.
                        strsql = "Update tblSTRs SET  dispatch_date = '" & Obj.DispatchedDate.ToString("yyyy-MM-dd") & "',  dispatch_user_ID = '" & Obj.CurrentUserID & "',  dispatch_status = '" & Replace(Obj.DispatchStatus, "'", "''") & "',  dispatch_delivery_media = (SELECT Delivery_Media_ID FROM cboDeliveryMedia WHERE (field_name = '" & Replace(Obj.DeliveryMode, "'", "''") & "')),  Ref_No = '" & Replace(Obj.RefNumber, "'", "''") & "' WHERE Str_ID = " & Obj.StrMasterID

                        ' Runs on the shared transaction, so a later failure undoes this header
                        ' update if the transaction is owned here.
                        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strsql, Nothing, 0)

                        Obj.ActivityLog.SQLType = "Update"
                        Obj.ActivityLog.TableName = "tblStrs"
                        Obj.ActivityLog.SQL = strsql
                        ' UserID is set before BuildSQLLog so the SQL log row records the
                        ' dispatching user.
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                        Obj.ActivityLog.FormAction = "Update"
                        ' LogRef uses the STR header ID, paired with RefType Str_ID.
                        Obj.ActivityLog.LogRef = Obj.StrMasterID
                        Obj.ActivityLog.RefType = "Str_ID"
                        UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                        'To save table STRS in dataLog

                        strsql = Replace(strsql, "'", "''")
                        ' The executed header UPDATE, with its quotes doubled, is embedded as a
                        ' literal in a TblDATALOG insert, and Shop_ids carries the receiving shop.
                        ' This insert text is handed to BuildSQLLog as the logged SQL rather than
                        ' run here.
                        strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                            & " VALUES( getdate(), 'INSERT', 'tblSTRS', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.ReceiveShopId & ")"
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "TBLDATALOG"
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)

                        ' Incrementing here stops the header block from running for the second and
                        ' later items.
                        UpdateCounter += 1

                        ' Compared with the status exactly as typed, including case; any other
                        ' status lets stock movement run.
                        If Obj.DispatchStatus = "In Process" Then
                            blnComplete = True
                        End If
                    End If

                    ' An STRID of "0" marks an item with no tblStrItems row yet; any other value
                    ' is the existing str_item_id to update.
                    If Obj.STRID <> "0" Then

                        strsql = " UPDATE tblStrItems " _
                        & "SET carton_no = '" & Replace(Obj.CartoonNumber, "'", "''") & "', dispatch_quantity = " & Obj.DispatchQty _
                        & ", Net_Dispatch_qty = " & Obj.DispatchQty _
                        & " WHERE Str_ID = " & msta & " AND  str_item_id = " & Obj.STRID

                        ' Both dispatch_quantity and Net_Dispatch_qty are overwritten with
                        ' DispatchQty, so a later Adjustment starts from the dispatched amount.
                        SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                        Obj.ActivityLog.SQLType = "Update"
                        Obj.ActivityLog.TableName = "tblStrItems"
                        Obj.ActivityLog.SQL = strsql
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)

                        Obj.ActivityLog.FormAction = "Update"
                        ' The activity entry points at the item row through str_item_id, not at
                        ' the header.
                        Obj.ActivityLog.LogRef = Obj.STRID
                        Obj.ActivityLog.RefType = "str_item_id"
                        UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)


                        'To save table STRITEMS in dataLog

                        strsql = Replace(strsql, "'", "''")
                        ' The item UPDATE is logged into TblDATALOG as text under table name
                        ' tblSTRItems, with the receiving shop in Shop_ids.
                        strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                            & " VALUES( getdate(), 'INSERT', 'tblSTRItems', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.ReceiveShopId & ")"
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "TBLDATALOG"
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)

                    Else
                        ' Cost price for the new item. It stays 0 when neither price lookup finds
                        ' a row.
                        Dim dblPrice As Double
                        strsql = "SELECT Prod_Item.Avg_Cost_Price, Prod_Item.Product_Item_ID, Prod_Price.end_date " _
                        & " FROM  dbo.tblProductItem Prod_Item INNER JOIN dbo.tblDefProductPrice Prod_Price ON Prod_Item.Product_Item_ID = Prod_Price.product_item_id " _
                        & " Where (Prod_Item.product_item_id = " & Obj.ProductItemId & ")" _
                        & " and ( '" & Format(Obj.DispatchedDate, "dd-MMM-yy") & "' BETWEEN Prod_Price.Start_date And Prod_Price.end_date) "
                        ' The first lookup requires the dispatch date to fall within a closed
                        ' price period (Start_date to end_date). The date is sent as dd-MMM-yy
                        ' text and compared with BETWEEN.
                        Dim objReports As New DAL.DALReports()

                        ' The read goes through DALReports with the same transaction; Nothing
                        ' means no matching price period.
                        Dim rowPrice As DataRow = objReports.ReturnDataRow(strsql, trans)
                        If Not (rowPrice Is Nothing) Then
                            ' DBNull.ToString gives an empty string, so the empty-string test is
                            ' what maps a null Avg_Cost_Price to 0; otherwise the text is
                            ' converted back to Double. For example, a null cost gives 0 and a
                            ' cost of 12.5 gives 12.5.
                            dblPrice = IIf(IsDBNull(rowPrice.Item("Avg_Cost_Price").ToString) Or rowPrice.Item("Avg_Cost_Price").ToString = "", 0, rowPrice.Item("Avg_Cost_Price").ToString)
                        Else
                            ' Fallback lookup that also accepts a price row whose end_date is
                            ' null, meaning an open-ended current price.
                            strsql = " SELECT Prod_Item.Avg_Cost_Price, Prod_Price.product_price, Prod_Item.Product_Item_ID, Prod_Price.end_date " _
                            & " FROM  dbo.tblProductItem Prod_Item INNER JOIN dbo.tblDefProductPrice Prod_Price ON Prod_Item.Product_Item_ID = Prod_Price.product_item_id " _
                            & " Where (Prod_Item.product_item_id = " & Obj.ProductItemId & ")" _
                            & " and ( '" & Format(Obj.DispatchedDate, "dd-MMM-yy") & "' BETWEEN Prod_Price.Start_date And Prod_Price.end_date or Prod_Price.end_date is null) "

                            ' A second DALReports instance runs the wider query on the same
                            ' transaction.
                            Dim objReports1 As New DAL.DALReports()
                            rowPrice = objReports1.ReturnDataRow(strsql, trans)
                            If Not (rowPrice Is Nothing) Then
                                ' Same null-to-zero rule as above; if this lookup also returns
                                ' nothing, dblPrice keeps 0.
                                dblPrice = IIf(IsDBNull(rowPrice.Item("Avg_Cost_Price").ToString) Or rowPrice.Item("Avg_Cost_Price").ToString = "", 0, rowPrice.Item("Avg_Cost_Price").ToString)
                            End If
                        End If

                        'Save the Product Items in tblSTRItems
                        strsql = " Insert INTO tblStrItems (Str_ID, carton_no, Product_Item_id, str_quantity, " _
                        & " dispatch_quantity, receive_quantity, Dispatch_Shop_ID , Receive_Shop_ID,Net_Dispatch_qty, product_price, cost_price) VALUES ('" & msta _
                        & "', '" & Replace(Obj.CartoonNumber, "'", "''") & "', " & Obj.ProductItemId & ", NULL, " & Obj.DispatchQty _
                        & ", 0, " & Obj.DispatchShopId & ", " & Obj.ReceiveShopId & ", " & Obj.DispatchQty & " , " & Obj.ProductPrice & " , " & dblPrice & " ) Select Scope_Identity() "

                        ' The INSERT ends with Select Scope_Identity(), so ExecuteScaler returns
                        ' the new str_item_id and Obj.STRID is replaced with it. The logs and
                        ' later steps for this item then refer to the real row.
                        Obj.STRID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                        ' The same insert is rebuilt with the new id as an explicit Str_Item_Id
                        ' column; this text is only used as the logged SQL below and is not
                        ' executed.
                        strsql = " Insert INTO tblStrItems (Str_Item_Id, Str_ID, carton_no, Product_Item_id, str_quantity, " _
                        & " dispatch_quantity, receive_quantity, Dispatch_Shop_ID , Receive_Shop_ID,Net_Dispatch_qty, product_price, cost_price) VALUES ( " & Obj.STRID & ", '" & msta _
                        & "', '" & Replace(Obj.CartoonNumber, "'", "''") & "', " & Obj.ProductItemId & ", NULL, " & Obj.DispatchQty _
                        & ", 0, " & Obj.DispatchShopId & ", " & Obj.ReceiveShopId & ", " & Obj.DispatchQty & " , " & Obj.ProductPrice & " , " & dblPrice & " )"

                        'To save table STRITEMS in dataLog
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "tblStrItems"
                        Obj.ActivityLog.SQL = strsql
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                        Obj.ActivityLog.FormAction = "Insert"
                        ' LogRef now holds the newly assigned item ID from the identity returned
                        ' above.
                        Obj.ActivityLog.LogRef = Obj.STRID
                        Obj.ActivityLog.RefType = "Str_Item_ID"
                        UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                        ' Doubling quotes lets the logged insert text sit inside the TblDATALOG
                        ' string literal.
                        strsql = Replace(strsql, "'", "''")
                        strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                            & " VALUES( getdate(), 'INSERT', 'tblSTRItems', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.ReceiveShopId & ")"
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "TBLDATALOG"
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        Obj.ActivityLog.SQL = strsql
                        ' The TblDATALOG insert text is passed to BuildSQLLog under table
                        ' TBLDATALOG.
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)

                    End If
                    ' Stock is moved only when the STR is not In Process; blnComplete was already
                    ' set while handling the first item, so that item is skipped too.
                    If blnComplete = False Then
                        ' Without wastage charging, the dispatch shop's inventory is reduced. With
                        ' it (a date on or before the last closed physical check, allowed by
                        ' configuration), the wastage table is used instead.
                        If blnChargeWastage = False Then
                            strsql = " Select shop_inventory_id from tblShopProductInventory " _
                            & " WHERE shop_id = " & Obj.DispatchShopId & " AND product_Item_id = " & Obj.ProductItemId
                            ' Looks up the single inventory row for this dispatch shop and
                            ' product, on the same transaction.
                            Dim objReports As New DAL.DALReports()

                            Dim rowProInventory As DataRow = objReports.ReturnDataRow(strsql, trans)
                            If Not (rowProInventory Is Nothing) Then
                                Dim intshop_id As Integer
                                ' The inventory row's key is used so only that row is changed.
                                intshop_id = Convert.ToInt32(rowProInventory.Item("shop_inventory_id"))

                                ' Decrements by the dispatched amount in SQL, so concurrent
                                ' changes in the same row are not overwritten; for example 40 on
                                ' hand with DispatchQty 5 becomes 35.
                                strsql = " Update tblShopProductInventory SET " _
                                & " quantity = quantity - " & Obj.DispatchQty _
                                & " WHERE shop_inventory_id = " & intshop_id _
                                & " AND shop_id = " & Obj.DispatchShopId

                                ' ExecuteScaler runs the UPDATE and its result is ignored.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                                Obj.ActivityLog.SQLType = "Update"
                                Obj.ActivityLog.TableName = "tblShopProductInventory"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                ' Both logs receive the inventory UPDATE text.
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                            Else
                                ' No inventory row yet: one is created with the negated quantity,
                                ' for example DispatchQty 5 stores -5, and Select Scope_Identity()
                                ' returns the new key.
                                strsql = " Insert Into tblShopProductInventory (shop_id, product_Item_id, quantity) " _
                                    & "VALUES (" & Obj.DispatchShopId & ", " & Obj.ProductItemId & ", " & Obj.DispatchQty * -1 & ") Select Scope_Identity() "
                                ' The new shop_inventory_id is kept on Obj.PhysicalInvWastagID so
                                ' the logged text below can include it.
                                Obj.PhysicalInvWastagID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                                ' Logged-only text of the same insert with the identity as an
                                ' explicit column; it is not executed.
                                strsql = " Insert Into tblShopProductInventory (shop_inventory_id, shop_id, product_Item_id, quantity) " _
                                   & "VALUES (" & Obj.PhysicalInvWastagID & ", " & Obj.DispatchShopId & ", " & Obj.ProductItemId & ", " & Obj.DispatchQty * -1 & ") "
                                Obj.ActivityLog.SQLType = "Insert"
                                Obj.ActivityLog.TableName = "tblShopProductInventory"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                            End If
                        Else
                            'update wastage of shop
                            strsql = " Select wastage_id from tblShopWastage " _
                            & " WHERE shop_id = " & Obj.DispatchShopId & " AND product_Item_id = " & Obj.ProductItemId
                            ' Checks whether the dispatch shop already has a wastage row for this
                            ' product.
                            Dim objReports As New DAL.DALReports()


                            ' Nothing means an INSERT is needed; otherwise the row's wastage_id is
                            ' read.
                            Dim rowProInventoryWastage As DataRow = objReports.ReturnDataRow(strsql, trans)
                            If Not (rowProInventoryWastage Is Nothing) Then
                                Dim intshop_wastage_id As Integer
                                intshop_wastage_id = Convert.ToInt32(rowProInventoryWastage.Item("wastage_id"))

                                strsql = " Update tblShopWastage SET " _
                                & " qty = qty - " & Obj.DispatchQty _
                                & " WHERE wastage_id = " & proPhysicalInvWastageID(trans) _
                                & " AND shop_id = " & Obj.DispatchShopId _
                                & " AND product_item_id = " & Obj.ProductItemId

                                ' The UPDATE subtracts DispatchQty from the row matching the
                                ' wastage ID returned by proPhysicalInvWastageID together with
                                ' this shop and product.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                                Obj.ActivityLog.SQLType = "Update"
                                Obj.ActivityLog.TableName = "tblShopWastage"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                ' Logs go through the shared transaction like the stock update.
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                            Else
                                ' A new wastage row starts at the negated dispatch quantity, keyed
                                ' by shop, the STR Wastage ID and product.
                                strsql = " Insert Into tblShopWastage (shop_id, wastage_id, product_Item_id, qty) " _
                                    & "VALUES (" & Obj.DispatchShopId & ", " & proPhysicalInvWastageID(trans) & "," & Obj.ProductItemId & ", " & Obj.DispatchQty * -1 & ")"
                                ' Runs on the same transaction; an error here rolls back the whole
                                ' dispatch when the transaction is owned here.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                                Obj.ActivityLog.SQLType = "Insert"
                                Obj.ActivityLog.TableName = "tblShopWastage"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                            End If
                            ' Adds a dated tblShopWastageDetails row for this item after the
                            ' wastage total changes.
                            InsertWastageDetails(Obj, trans)

                        End If
                        'end of update wastage.
                    End If
                End If

                ' Receive mode: header receipt details, item receive quantities, then an increase
                ' in the receiving shop's stock or wastage.
                If strSTR_Status = "Receive" Then

                    If UpdateCounter = 0 Then
                        ' As in Dispatch, the first item's StrMasterID becomes the STR key for the
                        ' whole call.
                        msta = Obj.StrMasterID
                        strsql = "Update tblSTRs SET " _
                        & " receive_date = '" & Obj.ReceiveDate.ToString("yyyy-MM-dd") & "', " _
                        & " receive_user_ID = '" & Obj.CurrentUserID & "', " _
                        & " receive_status = '" & Replace(Obj.ReceiptStatus, "'", "''") & "'  WHERE Str_ID = " & Obj.StrMasterID

                        ' To save table STRS in dataLog
                        SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                        ' Only SQLType, TableName and SQL are set here; UserID, LogRef and RefType
                        ' keep any earlier values on this ActivityLog.
                        Obj.ActivityLog.SQLType = "Update"
                        Obj.ActivityLog.TableName = "tblStrs"
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                        UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                        ' The header UPDATE text is quote-doubled for embedding in the TblDATALOG
                        ' insert.
                        strsql = Replace(strsql, "'", "''")
                        ' In Receive mode Shop_ids is the dispatching shop, whereas Dispatch mode
                        ' writes the receiving shop.
                        strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                            & " VALUES( getdate(), 'INSERT', 'tblSTRS', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.DispatchShopId & ")"
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "TBLDATALOG"
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)

                        ' Stops the header update from repeating for later items.
                        UpdateCounter += 1

                        ' An In Process receipt skips all stock moves and the final status update
                        ' after the loop.
                        If Obj.ReceiptStatus = "In Process" Then
                            blnComplete = True
                        End If

                    End If

                    ' An existing item row only gets its receive_quantity set; the dispatched
                    ' figures are left as they were.
                    If Obj.STRID <> "0" Then
                        strsql = " UPDATE tblStrItems " _
                        & "SET  receive_quantity = " & Obj.ReceiveQty _
                        & " WHERE Str_ID = " & msta & " AND  str_item_id = " & Obj.STRID

                        ' ExecuteScaler runs the UPDATE; its scalar result is not used.
                        SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                        Obj.ActivityLog.SQLType = "Update"
                        Obj.ActivityLog.TableName = "tblStrItems"
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                        UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                        'To save table STRS in dataLog
                        strsql = Replace(strsql, "'", "''")
                        ' Logs the item UPDATE into TblDATALOG text with the dispatching shop in
                        ' Shop_ids.
                        strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                            & " VALUES( getdate(), 'INSERT', 'tblSTRItems', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.DispatchShopId & ")"
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "TBLDATALOG"
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                    Else
                        'Save the Product Items in tblSTRItems
                        strsql = " Insert INTO tblStrItems (Str_ID, carton_no, Product_Item_id, str_quantity, " _
                        & " dispatch_quantity, receive_quantity, Dispatch_Shop_ID , Receive_Shop_ID,Net_Dispatch_qty, product_price) VALUES ('" & msta _
                        & "', '" & Replace(Obj.CartoonNumber, "'", "''") & "', " & Obj.ProductItemId & ", NULL, NULL, " & Obj.ReceiveQty _
                        & ", " & Obj.DispatchShopId & ", " & Obj.ReceiveShopId & ", 0, " & Obj.ProductPrice & " ) Select Scope_Identity()"
                        ' The item was received without having been dispatched. It is inserted
                        ' with NULL dispatch_quantity, Net_Dispatch_qty 0 and the received amount,
                        ' and the identity returned by Scope_Identity becomes Obj.STRID.
                        Obj.STRID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)

                        strsql = " Insert INTO tblStrItems (Str_Item_Id, Str_ID, carton_no, Product_Item_id, str_quantity, " _
                        & " dispatch_quantity, receive_quantity, Dispatch_Shop_ID , Receive_Shop_ID,Net_Dispatch_qty, product_price, cost_price) VALUES ( " & Obj.STRID & ", ''" & msta _
                        & "', '" & Replace(Obj.CartoonNumber, "'", "''") & "', " & Obj.ProductItemId & ", NULL, " & Obj.DispatchQty _
                        & ", 0, " & Obj.DispatchShopId & ", " & Obj.ReceiveShopId & ", " & Obj.DispatchQty & " , " & Obj.ProductPrice & " "


                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "tblStrItems"
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                        UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                        strsql = Replace(strsql, "'", "''")
                        strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                            & " VALUES( getdate(), 'INSERT', 'tblStrItems', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.DispatchShopId & ")"
                        Obj.ActivityLog.SQLType = "Insert"
                        Obj.ActivityLog.TableName = "TBLDATALOG"
                        Obj.ActivityLog.UserID = Obj.CurrentUserID
                        Obj.ActivityLog.SQL = strsql
                        UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)


                    End If
                    ' Skipped entirely for In Process receipts.
                    If blnComplete = False Then
                        ' The normal path adds to the receiving shop's inventory; the wastage path
                        ' books the quantity to wastage instead.
                        If blnChargeWastage = False Then
                            strsql = " Select shop_inventory_id from tblShopProductInventory " _
                              & " WHERE shop_id = " & Obj.ReceiveShopId & " AND product_Item_id = " & Obj.ProductItemId
                            ' Looks up the receiving shop's inventory row for this product on the
                            ' shared transaction.
                            Dim objReports As New DAL.DALReports()

                            Dim rowProInventory As DataRow = objReports.ReturnDataRow(strsql, trans)
                            If Not (rowProInventory Is Nothing) Then
                                Dim intshop_id As Integer
                                ' The row key restricts the update to this one inventory record.
                                intshop_id = Convert.ToInt32(rowProInventory.Item("shop_inventory_id"))

                                ' Adds the received amount in SQL; for example 10 on hand plus
                                ' ReceiveQty 4 gives 14.
                                strsql = " Update tblShopProductInventory SET " _
                                & " quantity = quantity + " & Obj.ReceiveQty _
                                & " WHERE shop_inventory_id = " & intshop_id _
                                & " AND shop_id = " & Obj.ReceiveShopId

                                ' The returned value is ignored; only the side effect matters.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                                Obj.ActivityLog.SQLType = "Update"
                                Obj.ActivityLog.TableName = "tblShopProductInventory"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                            Else

                                ' With no inventory row, one is created holding the received
                                ' amount as its starting quantity.
                                strsql = " Insert Into tblShopProductInventory (shop_id, product_Item_id, quantity) " _
                                    & "VALUES (" & Obj.ReceiveShopId & ", " & Obj.ProductItemId & ", " & Obj.ReceiveQty & ")"
                                ' Runs inside the same transaction as the item and header changes.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                                Obj.ActivityLog.SQLType = "Insert"
                                Obj.ActivityLog.TableName = "tblShopProductInventory"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                            End If

                            ' A tblShopWastageDetails row is written on this path as well; it uses
                            ' the item's dispatch shop and DispatchQty.
                            InsertWastageDetails(Obj, trans)

                            ' A mismatch opens an adjustment: dispatched 10 and received 8 creates
                            ' a tblStrItemAdjustment row and makes the final status Adjustment,
                            ' while 10 and 10 creates none.
                            If Obj.DispatchQty <> Obj.ReceiveQty Then
                                ' Creates the adjustment record for the item and both shops,
                                ' returning its identity through Scope_Identity.
                                strsql = " Insert Into tblStrItemAdjustment (str_item_id, Dispatch_Shop_ID , Receive_Shop_ID) " _
                                    & "VALUES (" & Obj.STRID & "," & Obj.DispatchShopId & "," & Obj.ReceiveShopId & ") Select Scope_Identity() "
                                ' The new str_item_adj_id is stored on Obj.PhysicalInvWastagID for
                                ' the logged text.
                                Obj.PhysicalInvWastagID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)

                                strsql = " Insert Into tblStrItemAdjustment (str_item_adj_id, str_item_id, Dispatch_Shop_ID , Receive_Shop_ID) " _
                                        & "VALUES (" & Obj.PhysicalInvWastagID & ", " & Obj.STRID & "," & Obj.DispatchShopId & "," & Obj.ReceiveShopId & ") Select Ident_Current('tblStrItemAdjustment') "
                                Obj.ActivityLog.SQLType = "Insert"
                                Obj.ActivityLog.TableName = "tblStrItemAdjustment"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                                ' One mismatched item is enough for the whole STR to end in
                                ' Adjustment rather than Close.
                                receiptFinalStatus = "Adjustment"

                                strsql = Replace(strsql, "'", "''")
                                strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                                    & " VALUES( getdate(), 'INSERT', 'tblStrItemAdjustment', '" & strsql & "', " & Obj.CurrentUserID & ", " & Obj.DispatchShopId & ")"
                                ' The TblDATALOG insert describing the adjustment is passed to
                                ' BuildSQLLog.
                                Obj.ActivityLog.SQLType = "Insert"
                                Obj.ActivityLog.TableName = "TBLDATALOG"
                                Obj.ActivityLog.UserID = Obj.CurrentUserID
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            End If
                        Else
                            'update wastage of shop
                            strsql = " Select wastage_id from tblShopWastage " _
                            & " WHERE shop_id = " & Obj.ReceiveShopId & " AND product_Item_id = " & Obj.ProductItemId
                            ' Wastage path: checks whether the receiving shop already has a
                            ' wastage row for this product.
                            Dim objReports As New DAL.DALReports()

                            Dim rowProInventoryWastage As DataRow = objReports.ReturnDataRow(strsql, trans)
                            If Not (rowProInventoryWastage Is Nothing) Then
                                Dim intshop_wastage_id As Integer
                                ' The found key is read; the UPDATE below filters by the STR
                                ' Wastage ID, shop and product.
                                intshop_wastage_id = Convert.ToInt32(rowProInventoryWastage.Item("wastage_id"))

                                strsql = " Update tblShopWastage SET " _
                                & " qty = case when qty is null then 0 else qty + (" & Obj.DispatchQty & ") end " _
                                & " WHERE wastage_id = " & proPhysicalInvWastageID(trans) _
                                & " AND shop_id = " & Obj.ReceiveShopId _
                                & " AND product_item_id = " & Obj.ProductItemId

                                ' Runs the wastage UPDATE on the shared transaction.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                                Obj.ActivityLog.SQLType = "Update"
                                Obj.ActivityLog.TableName = "tblShopWastage"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                            Else
                                ' A new wastage row for the receiving shop starts at ReceiveQty,
                                ' positive, unlike Dispatch which stores a negative amount.
                                strsql = " Insert Into tblShopWastage (shop_id, wastage_id, product_Item_id, qty) " _
                                    & "VALUES (" & Obj.ReceiveShopId & ", " & proPhysicalInvWastageID(trans) & "," & Obj.ProductItemId & ", " & Obj.ReceiveQty & ")"
                                ' Executed inside the receive transaction.
                                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                                Obj.ActivityLog.SQLType = "Insert"
                                Obj.ActivityLog.TableName = "tblShopWastage"
                                Obj.ActivityLog.SQL = strsql
                                UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                                UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                            End If
                            ' Records a wastage detail row after the wastage total changes.
                            InsertWastageDetails(Obj, trans)

                            'end of update wastage.
                        End If
                    End If
                End If

                ' Adjustment mode: each item's tblStrItemAdjustment row is filled in, loss goes to
                ' wastage, and Net_Dispatch_qty is corrected.
                If strSTR_Status = "Adjustment" Then
                    'update str_tables
                    msta = Obj.StrMasterID
                    ' Writes the six figures from the model into the adjustment row; dblAdjustment
                    ' goes to str_access. The row must match adjustment ID, item ID and both
                    ' shops, otherwise nothing is updated.
                    strsql = "Update tblStrItemAdjustment SET " _
                    & " str_swapped = " & Obj.dblSwapped _
                    & ", str_loss = " & Obj.dblLoss _
                    & ", str_access = " & Obj.dblAdjustment _
                    & ", str_new = " & Obj.dblNewSTRQty _
                    & ", str_total = " & Obj.dblTotalSTRQty _
                    & ", str_Shop_Adj = " & Obj.dblSTRShopAdjustment _
                    & " WHERE str_item_adj_id = " & Obj.STRItemAdjustmentID _
                    & " AND str_item_id = " & Obj.STRID _
                    & " AND Dispatch_Shop_ID = " & Obj.DispatchShopId _
                    & " AND Receive_Shop_ID = " & Obj.ReceiveShopId
                    ' The affected-row count is not checked, so a mismatched key silently changes
                    ' nothing.
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)

                    Obj.ActivityLog.SQLType = "Update"
                    Obj.ActivityLog.TableName = "tblStrItemAdjustment"
                    Obj.ActivityLog.SQL = strsql
                    ' ShopIDList names both shops so the log is associated with the dispatch and
                    ' receive sides.
                    Obj.ActivityLog.ShopIDList = Obj.DispatchShopId & "," & Obj.ReceiveShopId
                    UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                    UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                    ' Any non-zero shop adjustment, positive or negative, marks the STR for the
                    ' Inventory Update status after the loop.
                    If Obj.dblSTRShopAdjustment <> 0 Then
                        blnStrChainRequired = True
                    End If
                    ' Only a positive total asks for follow-on STRs; zero or negative does not.
                    If Obj.dblTotalSTRQty > 0 Then
                        blnNewSTRRequired = True
                    End If
                    ' A positive loss is added to the dispatch shop's wastage; zero or negative
                    ' loss changes no wastage.
                    If Obj.dblLoss > 0 Then
                        strsql = " Select wastage_id from tblShopWastage " _
                          & " WHERE shop_id = " & Obj.DispatchShopId & " AND product_Item_id = " & Obj.ProductItemId
                        ' Reads the dispatch shop's wastage row for this product on the shared
                        ' transaction.
                        Dim objReports As New DAL.DALReports()

                        Dim rowProInventoryWastage As DataRow = objReports.ReturnDataRow(strsql, trans)
                        If Not (rowProInventoryWastage Is Nothing) Then
                            Dim intshop_wastage_id As Integer
                            ' The key read here is not used in the UPDATE's filter, which uses the
                            ' STR Wastage ID.
                            intshop_wastage_id = Convert.ToInt32(rowProInventoryWastage.Item("wastage_id"))

                            strsql = " Update tblShopWastage SET " _
                            & " qty = case when qty is null then 0 else qty end + (" & Obj.dblLoss & ") " _
                            & "  WHERE wastage_id = " & proPhysicalInvWastageID(trans) _
                            & " AND shop_id = " & Obj.DispatchShopId _
                            & " AND product_item_id = " & Obj.ProductItemId

                            ' The loss is added to the existing quantity, with a null quantity
                            ' counted as 0 before the loss is added.
                            SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                            Obj.ActivityLog.SQLType = "Update"
                            Obj.ActivityLog.TableName = "tblShopWastage"
                            Obj.ActivityLog.SQL = strsql
                            UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                        Else
                            ' With no wastage row, one is created holding the loss amount.
                            strsql = " Insert Into tblShopWastage (shop_id, wastage_id, product_Item_id, qty) " _
                                & "VALUES (" & Obj.DispatchShopId & ", " & proPhysicalInvWastageID(trans) & "," & Obj.ProductItemId & ", " & Obj.dblLoss & ")"
                            ' Runs within the adjustment transaction.
                            SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                            Obj.ActivityLog.SQLType = "Insert"
                            Obj.ActivityLog.TableName = "tblShopWastage"
                            Obj.ActivityLog.SQL = strsql
                            UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                        End If
                        ' Each loss booking is followed by a wastage detail row.
                        InsertWastageDetails(Obj, trans)
                    End If

                    ' Net_Dispatch_qty is corrected by the signed adjustment; for example 10 with
                    ' dblAdjustment -2 gives 8, and 10 with 3 gives 13.
                    strsql = " Update tblStrItems Set tblStrItems.Net_Dispatch_qty = tblStrItems.Net_Dispatch_qty + " & Obj.dblAdjustment & "  FROM  tblStrItems " _
                    & "WHERE  tblStrItems.str_item_id = " & Obj.STRID & " AND tblStrItems.Dispatch_Shop_ID = " & Obj.DispatchShopId _
                    & " AND tblStrItems.Receive_Shop_ID = " & Obj.ReceiveShopId & " "
                    ' Matched by item ID and both shops; the scalar result is ignored.
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)

                    'To save table STRITEMS in dataLog

                    Obj.ActivityLog.SQLType = "Update"
                    Obj.ActivityLog.TableName = "tblStrItems"
                    Obj.ActivityLog.SQL = strsql
                    ' Both shop IDs are logged with the item correction.
                    Obj.ActivityLog.ShopIDList = Obj.DispatchShopId & "," & Obj.ReceiveShopId
                    UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                    UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                End If

                ' Adjustment-Dispatch only moves stock out of the dispatch shop; no STR item rows
                ' are changed inside the loop.
                If strSTR_Status = "Adjustment-Dispatch" Then
                    ' Reset for every item; the last item's StrMasterID is used for the final
                    ' status update.
                    msta = Obj.StrMasterID
                    ' blnChargeWastage is not refreshed in this mode, so the value from the last
                    ' physical-audit check on this instance decides the branch.
                    If blnChargeWastage = False Then
                        strsql = " Select shop_inventory_id from tblShopProductInventory " _
                            & " WHERE shop_id = " & Obj.DispatchShopId & " AND product_Item_id = " & Obj.ProductItemId
                        ' Finds the dispatch shop's inventory row for this product.
                        Dim objReports As New DAL.DALReports()

                        Dim rowProInventory As DataRow = objReports.ReturnDataRow(strsql, trans)
                        If Not (rowProInventory Is Nothing) Then
                            Dim intshop_id As Integer
                            ' The row key limits the UPDATE to that single inventory row.
                            intshop_id = Convert.ToInt32(rowProInventory.Item("shop_inventory_id"))

                            ' Subtracts the dispatched amount, for example 20 minus 3 gives 17.
                            strsql = " Update tblShopProductInventory SET " _
                            & " quantity = quantity - " & Obj.DispatchQty _
                            & " WHERE shop_inventory_id = " & intshop_id _
                            & " AND shop_id = " & Obj.DispatchShopId

                            ' Runs on the shared transaction; the scalar result is ignored.
                            SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                            Obj.ActivityLog.SQLType = "Update"
                            Obj.ActivityLog.TableName = "tblShopProductInventory"
                            Obj.ActivityLog.SQL = strsql
                            UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                        Else
                            ' No inventory row yet: it is created with the negated dispatch
                            ' quantity.
                            strsql = " Insert Into tblShopProductInventory (shop_id, product_Item_id, quantity) " _
                                & "VALUES (" & Obj.DispatchShopId & ", " & Obj.ProductItemId & ", " & Obj.DispatchQty * -1 & ")"
                            ' Executed inside the same transaction.
                            SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                            Obj.ActivityLog.SQLType = "Insert"
                            Obj.ActivityLog.TableName = "tblShopProductInventory"
                            Obj.ActivityLog.SQL = strsql
                            UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                        End If

                    Else
                        'update wastage of shop
                        strsql = " Select wastage_id from tblShopWastage " _
                            & " WHERE shop_id = " & Obj.DispatchShopId & " AND product_Item_id = " & Obj.ProductItemId
                        ' Wastage branch: looks up the dispatch shop's wastage row for this
                        ' product.
                        Dim objReports As New DAL.DALReports()

                        Dim rowProInventoryWastage As DataRow = objReports.ReturnDataRow(strsql, trans)
                        If Not (rowProInventoryWastage Is Nothing) Then
                            Dim intshop_wastage_id As Integer
                            ' The UPDATE below filters by the STR Wastage ID together with shop
                            ' and product.
                            intshop_wastage_id = Convert.ToInt32(rowProInventoryWastage.Item("wastage_id"))

                            strsql = " Update tblShopWastage SET " _
                            & " qty = qty - " & Obj.DispatchQty _
                            & " WHERE wastage_id = " & proPhysicalInvWastageID(trans) _
                            & " AND shop_id = " & Obj.DispatchShopId _
                            & " AND product_item_id = " & Obj.ProductItemId

                            ' Subtracts DispatchQty from the matching wastage row.
                            SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
                            Obj.ActivityLog.SQLType = "Update"
                            Obj.ActivityLog.TableName = "tblShopWastage"
                            Obj.ActivityLog.SQL = strsql
                            UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)

                        Else
                            ' Creates a wastage row at minus the dispatch quantity.
                            strsql = " Insert Into tblShopWastage (shop_id, wastage_id, product_Item_id, qty) " _
                                & "VALUES (" & Obj.DispatchShopId & ", " & proPhysicalInvWastageID(trans) & "," & Obj.ProductItemId & ", " & Obj.DispatchQty * -1 & ")"
                            ' Runs on the shared transaction.
                            SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                            Obj.ActivityLog.SQLType = "Insert"
                            Obj.ActivityLog.TableName = "tblShopWastage"
                            Obj.ActivityLog.SQL = strsql
                            UtilityDAL.BuildSQLLog(Obj.ActivityLog, trans)
                            UtilityDAL.BuildActivityLog(Obj.ActivityLog, trans)
                        End If
                        ' A detail row follows each wastage change, as in the other modes.
                        InsertWastageDetails(Obj, trans)
                        'end of update wastage.
                    End If
                End If

            Next ' for each obj

            ' The final status is written only for a Receive that was not In Process.
            If blnComplete = False Then
                If strSTR_Status = "Receive" Then
                    ' msta is the first item's StrMasterID; receiptFinalStatus is Close or, after
                    ' any quantity mismatch, Adjustment.
                    strsql = " Update tblSTRs SET  STR_Status = '" & receiptFinalStatus & "' WHERE Str_ID = " & msta
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                    ' A fresh STRProcess serves only as a carrier for the log fields of this final
                    ' update.
                    Dim objActivityLog As New STRProcess
                    objActivityLog.ActivityLog.SQLType = "Update"
                    objActivityLog.ActivityLog.TableName = "tblSTRs"
                    objActivityLog.ActivityLog.SQL = strsql
                    UtilityDAL.BuildSQLLog(objActivityLog.ActivityLog, trans)
                    UtilityDAL.BuildActivityLog(objActivityLog.ActivityLog, trans)
                    strsql = Replace(strsql, "'", "''")
                    ' MObjModal.Item(0) requires a non-empty list; an empty list throws and the
                    ' owned transaction is rolled back.
                    strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                        & " VALUES( getdate(), 'INSERT', 'tblSTRs', '" & strsql & "', " & objActivityLog.CurrentUserID & ", " & MObjModal.Item(0).DispatchShopId & ")"
                    objActivityLog.ActivityLog.SQLType = "Insert"
                    objActivityLog.ActivityLog.TableName = "TBLDATALOG"
                    objActivityLog.ActivityLog.UserID = objActivityLog.CurrentUserID
                    objActivityLog.ActivityLog.SQL = strsql
                    UtilityDAL.BuildSQLLog(objActivityLog.ActivityLog, trans)
                End If
            End If

            ' Adjustment-Dispatch closes the STR and marks its dispatch side as Inventory
            ' Adjusted.
            If strSTR_Status = "Adjustment-Dispatch" Then
                ' msta here comes from the last item processed in the loop.
                strsql = "Update tblSTRs SET str_status = 'Close' , Dispatch_Status = 'Inventory Adjusted' WHERE str_id = " & msta
                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)

                Dim objActivityLog As New STRProcess
                objActivityLog.ActivityLog.SQLType = "Update"
                objActivityLog.ActivityLog.TableName = "tblSTRs"
                objActivityLog.ActivityLog.SQL = strsql
                UtilityDAL.BuildSQLLog(objActivityLog.ActivityLog, trans)
                UtilityDAL.BuildActivityLog(objActivityLog.ActivityLog, trans)
                strsql = Replace(strsql, "'", "''")
                ' Shop_ids in the TblDATALOG text is the first item's receiving shop.
                strsql = " Insert Into TblDATALOG ([time_stamp],[sql_type], [table_name] ,[sql_statement] ,[user_id], Shop_ids) " _
                    & " VALUES( getdate(), 'INSERT', 'tblSTRs', '" & strsql & "', " & objActivityLog.CurrentUserID & ", " & MObjModal.Item(0).ReceiveShopId & ")"
                objActivityLog.ActivityLog.SQLType = "Insert"
                objActivityLog.ActivityLog.TableName = "TBLDATALOG"
                objActivityLog.ActivityLog.UserID = objActivityLog.CurrentUserID
                objActivityLog.ActivityLog.SQL = strsql
                UtilityDAL.BuildSQLLog(objActivityLog.ActivityLog, trans)
            End If

            ' Adjustment ends with one of two header statuses chosen by blnStrChainRequired.
            If strSTR_Status = "Adjustment" Then
                If blnStrChainRequired Then
                    ' Any item with a shop adjustment leaves the STR in Inventory Update for both
                    ' status and dispatch status.
                    strsql = "Update tblSTRs SET str_status = 'Inventory Update',  dispatch_status = 'Inventory Update' WHERE str_id = " & msta
                Else
                    ' Without shop adjustments the STR is closed with dispatch status Inventory
                    ' Adjusted.
                    strsql = "Update tblSTRs SET str_status = 'Close',  dispatch_status = 'Inventory Adjusted' WHERE str_id = " & msta
                End If
                SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql)
                Dim objActivityLog As New STRProcess
                objActivityLog.ActivityLog.SQLType = "Update"
                objActivityLog.ActivityLog.TableName = "tblSTRs"
                objActivityLog.ActivityLog.SQL = strsql
                ' Log shop list comes from the first item in the list.
                objActivityLog.ActivityLog.ShopIDList = MObjModal.Item(0).DispatchShopId & "," & MObjModal.Item(0).ReceiveShopId
                UtilityDAL.BuildSQLLog(objActivityLog.ActivityLog, trans)
                UtilityDAL.BuildActivityLog(objActivityLog.ActivityLog, trans)
                ' InsertStrChain reads ObjDataView, so callers passing an item with a positive
                ' total must also supply the view; Nothing there makes InsertStrChain fail and the
                ' owned transaction roll back.
                If blnNewSTRRequired Then
                    InsertStrChain(ObjDataView, trans)
                End If
            End If

            ' Commits only a transaction created by this call; a caller-supplied one stays open
            ' for the caller.
            If blnTransactionStarted = False Then
                trans.Commit()
            End If
        Catch ex As SqlException
            ' Rolls back only an owned transaction; with a caller's transaction the exception is
            ' rethrown and the caller must roll back.
            If blnTransactionStarted = False Then
                trans.Rollback()
            End If
            Throw ex
        Catch ex As Exception
            ' Same ownership rule for non-SQL exceptions, including the physical-audit date
            ' exception.
            If blnTransactionStarted = False Then
                trans.Rollback()
            End If
            Throw ex
        Finally
            ' The connection is closed and disposed only when it was opened here; a caller's
            ' connection is left untouched.
            If blnTransactionStarted = False Then
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If
                conn.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Inserts one tblShopWastageDetails row for an item: the dispatch shop, the STR Wastage ID,
    ''' the product, today's date from the application's clock, DispatchQty and the item's comments.
    ''' Only the SQL log is written, not the activity log.
    ''' </summary>
    Private Sub InsertWastageDetails(ByVal MObjModal As STRProcess, ByVal Trans As SqlClient.SqlTransaction)
        Try
            Dim Strsql As String
            ' Now is formatted as yyyy-MM-dd, so the Dated column stores the day without a time
            ' part. Comments has its quotes doubled to stay inside the literal.
            Strsql = "Insert Into tblShopWastageDetails (Shop_ID, wastage_id, Product_Item_ID, Dated, Qty, Comments) " _
                & "VALUES (" & MObjModal.DispatchShopId & ", " & proPhysicalInvWastageID(Trans) _
                & ", " & MObjModal.ProductItemId _
                & ", '" & Now.ToString("yyyy-MM-dd") _
                & "', " & MObjModal.DispatchQty _
                & ", '" & Replace(MObjModal.Comments, "'", "''") & "')"
            ' Runs on the caller's transaction, so the detail row is rolled back along with the
            ' wastage change if a later step fails.
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, Strsql)
            MObjModal.ActivityLog.SQLType = "Insert"
            MObjModal.ActivityLog.TableName = "tblShopWastageDetails"
            MObjModal.ActivityLog.SQL = Strsql
            UtilityDAL.BuildSQLLog(MObjModal.ActivityLog, Trans)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the wastage_id of the tblDefWastages row named STR Wastage, or 0 when that row does
    ''' not exist. Each call queries again, so DispatchUpdate may run this lookup several times per
    ''' item.
    ''' </summary>
    Public Function proPhysicalInvWastageID(ByVal trans As SqlClient.SqlTransaction) As Integer
        Try
            Dim SQL As String
            ' Assigning the function name sets the default result of 0 for the not-found case.
            proPhysicalInvWastageID = 0
            SQL = "select wastage_id from tblDefWastages where field_name ='STR Wastage'"
            Using dtrCustomer As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, SQL, Nothing)
                Dim objreports As New DAL.DALReports()
                ' The lookup runs through DALReports on the caller's transaction.
                Dim r As DataRow = objreports.ReturnDataRow(SQL, trans)
                If Not (r Is Nothing) Then
                    ' CInt converts the stored ID; the first matching row is used if several
                    ' exist.
                    proPhysicalInvWastageID = CInt(r.Item("wastage_id"))
                End If

            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Decides how a Dispatch or Receive dated CheckDate relates to the shop's last closed physical
    ''' inventory check, and records the result in blnChargeWastage and blnAllowSaving. It throws
    ''' when a date on or before that check is not allowed by configuration.
    ''' </summary>
    Private Sub CheckAlowingOfTransactionConcernsToPhysicalAuditDate(ByVal ShopID As Integer, ByVal CheckDate As Date, ByVal trans As SqlClient.SqlTransaction)
        Try
            Dim blnAllowConfig As Boolean
            Dim blnPhysicalCheckFound As Boolean = False
            Dim dttCheckPhysicalCheckdate As Date
            ' Defaults are set first, so every path that does not throw leaves saving allowed and
            ' wastage charging off unless set below.
            blnChargeWastage = False
            blnAllowSaving = True

            ' MAX over no rows still returns one row holding NULL, which the DBNull test below
            ' treats as no closed check.
            Dim SQL As String = "Select max(Check_Date) as Check_Date from tblPhysicalInventoryChecks " _
                                & "WHERE Shop_ID = " & ShopID & " AND Status = 'Close'"

            Dim objreports As New DAL.DALReports()
            ' Read through DALReports on the same transaction as the dispatch or receipt.
            Dim r As DataRow = objreports.ReturnDataRow(SQL, trans)
            If Not (r Is Nothing) Then
                ' A shop with no closed check is handled like a date after the check: normal stock
                ' movement.
                If IsDBNull(r.Item("Check_Date")) Then
                    blnPhysicalCheckFound = False
                Else
                    ' The latest closed check date for the shop is kept for the comparison below.
                    dttCheckPhysicalCheckdate = CDate(r.Item("Check_Date"))
                    blnPhysicalCheckFound = True
                End If
            End If

            If blnPhysicalCheckFound = True Then
                ' A transaction on or before the check date, including the same day, needs
                ' permission; for example a check on day D makes a transaction on D or earlier
                ' consult the configuration, while day D+1 does not.
                If CheckDate <= dttCheckPhysicalCheckdate Then
                    ' The global setting AllowTransBeforePhysical controls whether such back-dated
                    ' transactions are accepted.
                    SQL = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'AllowTransBeforePhysical')"
                    objreports = New DAL.DALReports()
                    Dim rowConfig As DataRow = objreports.ReturnDataRow(SQL, trans)
                    If Not (rowConfig Is Nothing) Then
                        ' CBool converts the stored config_value to a Boolean.
                        blnAllowConfig = CBool(rowConfig.Item("config_value"))
                    Else
                        ' A missing setting is treated as not allowed.
                        blnAllowConfig = False
                    End If
                    If blnAllowConfig = False Then
                        ' Throwing stops DispatchUpdate before any item is saved, and its Catch
                        ' blocks roll back an owned transaction.
                        Throw New Exception("Transaction before the Physical Audit date is not allowed")
                    Else
                        ' Allowed back-dated transactions are booked against wastage instead of
                        ' inventory.
                        blnChargeWastage = True
                        blnAllowSaving = True
                    End If
                Else
                    ' Dates after the last closed check move inventory normally.
                    blnChargeWastage = False
                    blnAllowSaving = True
                End If
            Else
                blnChargeWastage = False
                ' No closed check on record: normal inventory movement.
                blnAllowSaving = True
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Function that check str status is changed or not if change used do not update
    ''' </summary>
    ''' <param name="mObjModal"></param>
    ''' <returns>Boolean</returns>
    Public Function IsStatusChanged(ByVal mObjModal As STRProcess) As Boolean

        Dim sql As String
        Try

            ' Selects the STR only if its stored str_status, dispatch_status and receive_status
            ' all equal the values held on the model.
            sql = " SELECT str_id, str_master_id, str_number, str_status, dispatch_status, receive_status " _
               & " From tblStrs WHERE (str_id = " & mObjModal.STRID & ") " _
               & "AND (str_status = '" & Replace(mObjModal.STRStatus, "'", "''") & "') AND (dispatch_status = '" & Replace(mObjModal.DispatchStatus, "'", "''") & "') " _
               & "AND (receive_status = '" & Replace(mObjModal.ReceiptStatus, "'", "''") & "') "
            ' The reader is disposed by Using whichever Return is taken.
            Using reader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                ' A matching row means nothing changed since the model was loaded, so False is
                ' returned; no row means the STR was changed elsewhere or no longer exists, giving
                ' True.
                If reader.HasRows Then
                    Return False
                End If
                Return True

            End Using

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Function that check where new item Allow or not in Str Dispatch
    ''' </summary>
    ''' <param name="mObjModal"></param>
    ''' <returns>Boolean</returns>
    Public Function AllowNewItemInDispatch(ByVal mObjModal As STRProcess, ByVal Shop_Misc_Config As Boolean) As Boolean

        Dim sql As String
        Try
            ' The setting comes either from the per-shop tblShopConfiguration row or from the
            ' new_item_in_str_dispatch column of tblDefShops, chosen by Shop_Misc_Config.
            If Shop_Misc_Config = True Then

                sql = "SELECT config_value FROM tblShopConfiguration WHERE (config_name = 'new_item_in_str_dispatch') AND " _
                & "(shop_id = " & mObjModal.DispatchShopId & ")"
            Else
                ' Reads the setting from the dispatch shop's own row.
                sql = "SELECT new_item_in_str_dispatch From tblDefShops WHERE (shop_id = " & mObjModal.DispatchShopId & ")"
            End If
            ' The reader is closed by Using on both return paths.
            Using dtrCustomer As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                ' Only the first column of the first row is read; no row or a NULL value means new
                ' items are not allowed.
                If dtrCustomer.Read() AndAlso Not IsDBNull(dtrCustomer(0)) Then
                    ' CBool converts the stored setting; for example 1 or True allows new items in
                    ' the dispatch.
                    Return CBool(dtrCustomer(0))

                Else
                    Return False
                End If

            End Using

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns the adjustment rows for every item of an STR, joined with product, size and
    ''' combination data. BlnProductCodeOnly chooses between a full product code made of number,
    ''' size code and combination code, and the product number alone. Both shapes include a constant
    ''' 0 AdjustedQty column and str_Shop_Adj as ShopAdj.
    ''' </summary>
    Public Function FillAdjusmentGrid(ByVal MObjModal As STRProcess) As DataTable
        Dim strsql As String
        Dim dad As SqlDataAdapter
        Dim dt As DataTable
        Try
            ' The full-code variant has no ORDER BY, so row order is left to the database; the
            ' product-number variant orders by Product_number.
            If MObjModal.BlnProductCodeOnly = False Then
                strsql = " SELECT tblStrItemAdjustment.str_item_adj_id, tblStrItemAdjustment.str_item_id, " _
                & "tblStrItems.Product_Item_ID,  tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product, " _
                & " tblDefProducts.item_name AS ProductName, tblStrItems.dispatch_quantity, tblStrItems.receive_quantity, tblStrItemAdjustment.str_swapped, " _
                & " tblStrItemAdjustment.str_loss, tblStrItemAdjustment.str_access, tblStrItemAdjustment.str_new, tblStrItemAdjustment.str_total, " _
                & "0 AS AdjustedQty,  tblStrItemAdjustment.str_Shop_Adj AS ShopAdj  " _
                & "FROM tblStrItemAdjustment INNER JOIN " _
                & " tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND " _
                & " tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " _
                & " tblStrItemAdjustment.Receive_Shop_ID = tblStrItems.Receive_Shop_ID INNER JOIN " _
                & " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
                & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                & " WHERE(tblStrItems.str_id = " & MObjModal.STRID & ") "
            Else
                strsql = " SELECT tblStrItemAdjustment.str_item_adj_id, tblStrItemAdjustment.str_item_id, " _
                & "tblStrItems.Product_Item_ID, tblDefProducts.Product_number AS Product, " _
                & " tblDefProducts.item_name AS ProductName, tblStrItems.dispatch_quantity, tblStrItems.receive_quantity, tblStrItemAdjustment.str_swapped, " _
                & " tblStrItemAdjustment.str_loss, tblStrItemAdjustment.str_access, tblStrItemAdjustment.str_new, tblStrItemAdjustment.str_total, " _
                & "0 AS AdjustedQty,  tblStrItemAdjustment.str_Shop_Adj AS ShopAdj " _
                & "FROM tblStrItemAdjustment INNER JOIN " _
                & " tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND " _
                & " tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " _
                & " tblStrItemAdjustment.Receive_Shop_ID = tblStrItems.Receive_Shop_ID INNER JOIN " _
                & " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
                & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                & " WHERE(tblStrItems.str_id = " & MObjModal.STRID & ") ORDER BY tblDefProducts.Product_number "
            End If
            ' The adapter opens and closes its own connection during Fill.
            dad = New SqlDataAdapter(strsql, SQLHelper.CON_STR)
            ' The table is named with the KEY_DeliveryMedia enum text, the same name
            ' GetDeliveryMedia uses.
            dt = New DataTable(EnumHashTableKeyConstants.KEY_DeliveryMedia.ToString())
            dad.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the item lines of an STR with quantities and values rounded to gintAmountRound
    ''' digits. Four query shapes depend on head-office or dispatch use and on BlnProductCodeOnly.
    ''' For example, 3 items at price 12.34 with one rounding digit give a dispatched value of 37.0.
    ''' </summary>
    Public Function GetDispatchReceiptData(ByVal MObjModal As STRProcess) As DataTable
        Dim strsql As String
        Dim dad As SqlDataAdapter
        Dim dt As DataTable
        Try
            ' Head-office or dispatch views sort combinations before sizes; other views sort sizes
            ' before combinations.
            If MObjModal.BlnIsHOAccount = True Or MObjModal.BlnIsDispatch = True Then

                ' In the head-office or dispatch case the full variant returns Product_Name but no
                ' Product column, while the product-code variant returns both.
                If MObjModal.BlnProductCodeOnly = False Then

                    strsql = " SELECT tblDefProducts.line_item_id, " _
                    & "tblProductItem.Product_Item_ID, tblDefProducts.item_name AS Product_Name, " _
                    & "0 AS Existing_Qty, tblStrItems.str_quantity, " _
                    & " tblStrItems.carton_no, tblStrItems.dispatch_quantity, " _
                    & "ROUND(tblStrItems.dispatch_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Dispatched_Value, " _
                    & " tblStrItems.receive_quantity, ROUND(tblStrItems.receive_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Received_Value, tblStrItems.str_item_id, " _
                    & " tblStrItems.product_price AS Descr" _
                    & " FROM tblStrItems INNER JOIN " _
                    & " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                    & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
                    & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                    & " tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " _
                    & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                    & " WHERE (tblStrItems.str_id = " & MObjModal.STRID & ")" _
                    & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, " _
                    & "tblDefCombinitions.field_code, tblDefSizes.sort_order, " _
                    & " tblDefSizes.field_code "

                Else
                    ' Product-code variant: Product is the product number alone.
                    strsql = " SELECT tblDefProducts.line_item_id, " _
                    & "tblProductItem.Product_Item_ID, tblDefProducts.Product_number AS Product, " _
                    & "tblDefProducts.item_name AS Product_Name, " _
                    & "0 AS Existing_Qty, tblStrItems.str_quantity, " _
                    & "tblStrItems.carton_no, tblStrItems.dispatch_quantity, " _
                    & " ROUND(tblStrItems.dispatch_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Dispatched_Value, " _
                    & "tblStrItems.receive_quantity, " _
                    & " ROUND(tblStrItems.receive_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Received_Value, tblStrItems.str_item_id, " _
                    & "tblStrItems.product_price AS Descr " _
                    & " FROM tblStrItems INNER JOIN " _
                    & " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                    & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
                    & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                    & " tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " _
                    & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                    & " WHERE(tblStrItems.str_id = " & MObjModal.STRID & ") " _
                    & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, " _
                    & "tblDefCombinitions.field_code, tblDefSizes.sort_order, " _
                    & " tblDefSizes.field_code "

                End If
            Else

                ' Other views with full codes build Product as number-size-combination, for
                ' example a product number, size code and combination code joined with hyphens.
                If MObjModal.BlnProductCodeOnly = False Then
                    strsql = " SELECT tblDefProducts.line_item_id, " _
                    & "tblProductItem.Product_Item_ID, " _
                    & " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product, " _
                    & "tblDefProducts.item_name AS Product_Name, " _
                    & "0 AS Existing_Qty, tblStrItems.str_quantity, " _
                    & " tblStrItems.carton_no, tblStrItems.dispatch_quantity, " _
                    & "ROUND(tblStrItems.dispatch_quantity * tblStrItems.product_price, " & gintAmountRound & " ) AS Dispatched_Value, " _
                    & " tblStrItems.receive_quantity, " _
                    & "ROUND(tblStrItems.receive_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Received_Value, tblStrItems.str_item_id, " _
                    & "  tblStrItems.product_price AS Descr" _
                    & " FROM tblStrItems INNER JOIN " _
                    & " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                    & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
                    & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                    & " tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " _
                    & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                    & " WHERE(tblStrItems.str_id = " & MObjModal.STRID & ")" _
                    & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, " _
                    & "tblDefSizes.field_code, tblDefCombinitions.field_code, " _
                    & " tblDefCombinitions.sort_order "

                Else
                    ' Product-code variant for other views; its order ends with combination
                    ' sort_order before field_code, unlike the full-code branch.
                    strsql = " SELECT tblDefProducts.line_item_id, " _
                    & "tblProductItem.Product_Item_ID, tblDefProducts.Product_number AS Product, " _
                    & "tblDefProducts.item_name AS Product_Name, " _
                    & " 0 AS Existing_Qty, tblStrItems.str_quantity, " _
                    & "tblStrItems.carton_no, tblStrItems.dispatch_quantity, " _
                    & " ROUND(tblStrItems.dispatch_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Dispatched_Value, " _
                    & "tblStrItems.receive_quantity, " _
                    & " ROUND(tblStrItems.receive_quantity * tblStrItems.product_price, " & gintAmountRound & ") AS Received_Value, tblStrItems.str_item_id, " _
                    & "tblStrItems.product_price AS Descr " _
                    & " FROM tblStrItems INNER JOIN " _
                    & " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                    & " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " _
                    & " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                    & " tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN " _
                    & " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                    & " WHERE(tblStrItems.str_id = " & MObjModal.STRID & ") " _
                    & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, " _
                    & "tblDefSizes.field_code, tblDefCombinitions.sort_order, " _
                    & " tblDefCombinitions.field_code "
                End If
            End If

            ' Fill manages the adapter's connection; errors are rethrown by the Catch below.
            dad = New SqlDataAdapter(strsql, SQLHelper.CON_STR)
            ' Named with the KEY_DeliveryMedia enum text like the other grid tables here.
            dt = New DataTable(EnumHashTableKeyConstants.KEY_DeliveryMedia.ToString())
            dad.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates follow-on STRs from the DataView rows inside the caller's transaction. A new tblStrs
    ''' header and tblStrChain link are created whenever DispatchShopId differs from the previous
    ''' row, so rows should be grouped by dispatch shop. Each row becomes one item, and prices are
    ''' filled per STR once its last row is written.
    ''' </summary>
    Public Sub InsertStrChain(ByVal ObjDataTable As DataView, ByVal trans As SqlClient.SqlTransaction)
        ''Save the Product Items in tblSTRItems  
        Dim SQL As String = ""
        ' ID of the STR currently being filled; every item insert uses it.
        Dim str_id As String = ""
        ' Holds the highest existing str_Number; the new STR gets that number plus one.
        Dim msta As String = ""
        Dim x As Short = 0
        Dim MObjModal As New STRProcess
        Dim strnext_str_id As Integer = 0
        Dim strReceiveShopID As Integer = 0
        ' Starts empty, so the first row always opens a new STR.
        Dim strCurrentShopID As String = ""
        Dim DeliveryMediaid As Integer
        Try
            ' Rows are read by index so the next row's shop can be compared at the end of each
            ' pass.
            For x = 0 To ObjDataTable.Count - 1
                ' A change of dispatch shop between consecutive rows starts a new STR; a shop that
                ' appears again after another shop gets a second STR.
                If strCurrentShopID <> ObjDataTable(x)("DispatchShopId") Then
                    strCurrentShopID = ObjDataTable(x)("DispatchShopId").ToString

                    ' UPDLOCK with HOLDLOCK keeps the lock until the transaction ends, so another
                    ' transaction running the same read waits instead of seeing the same maximum
                    ' number.
                    SQL = "Select max(str_Number) as str_Number From TBLSTRS WITH (UPDLOCK, HOLDLOCK)"
                    Dim objreports As New DAL.DALReports()
                    Dim row As DataRow = objreports.ReturnDataRow(SQL, trans)
                    If Not (row Is Nothing) Then
                        ' The maximum is kept as text and converted to a number when the header is
                        ' built.
                        msta = row.Item("str_Number")
                    End If
                    ' Reads the master STR's dispatch user so the new STR records the same person.
                    SQL = "SELECT dispatch_user_id FROM tblStrs WHERE str_id = " & ObjDataTable(x)("StrMasterID")
                    Dim rowMeta As DataRow = objreports.ReturnDataRow(SQL, trans)
                    If Not (rowMeta Is Nothing) AndAlso Not IsDBNull(rowMeta.Item("dispatch_user_id")) Then
                        ' The value is written back into the caller's DataView row, which the
                        ' header insert reads from below.
                        ObjDataTable(x)("DispatchUserID") = rowMeta.Item("dispatch_user_id")
                    End If

                    ' Resolves the row's delivery mode name to its ID; with no match,
                    ' DeliveryMediaid keeps the previous STR's value, or 0 on the first.
                    SQL = " SELECT Delivery_Media_ID From cboDeliveryMedia Where field_name = '" & Replace(ObjDataTable(x)("DeliveryMode").ToString, "'", "''") & "'"
                    Dim rowDeliveryMedia As DataRow = objreports.ReturnDataRow(SQL, trans)
                    If Not (rowDeliveryMedia Is Nothing) Then
                        DeliveryMediaid = rowDeliveryMedia.Item("Delivery_Media_ID")
                    End If

                    ' The new header gets number max plus one (for example 1520 becomes 1521),
                    ' status Open, mode Wait, dispatch status Dispatched, receive status Awaited,
                    ' and str_master_id pointing at the original STR.
                    SQL = " Insert Into tblStrs (str_number, str_status, issue_user_id, issue_date, " _
                           & "str_mode, Dispatch_Date, dispatch_shop_id, Dispatch_User_ID, dispatch_status, " _
                           & "receive_shop_id, receive_status, delivery_media, str_master_id) " _
                           & "VALUES (" & CType(msta, Double) + 1 & ", 'Open'," _
                           & ObjDataTable(x)("CurrentUserID") & ",'" _
                           & (CType(ObjDataTable(x)("IssueDate"), Date).ToString("yyyy-MM-dd")) _
                           & "','Wait', " & "'" & Format(CType(ObjDataTable(x)("DispatchedDate").ToString, Date), "yyyy-MM-dd") & "', " _
                           & ObjDataTable(x)("DispatchShopId") & "," & ObjDataTable(x)("DispatchUserID") _
                           & ", 'Dispatched'," & ObjDataTable(x)("ReceiveShopId") _
                           & ",'Awaited'," & DeliveryMediaid & ", " _
                           & ObjDataTable(x)("StrMasterID") & ")"
                    ' Runs on the caller's transaction; nothing is committed here.
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, SQL)
                    MObjModal.ActivityLog.SQLType = "Insert"
                    MObjModal.ActivityLog.TableName = "tblSTRs"
                    MObjModal.ActivityLog.SQL = SQL
                    MObjModal.ActivityLog.ShopIDList = ObjDataTable(x)("DispatchShopId") & "," & ObjDataTable(x)("ReceiveShopId")
                    UtilityDAL.BuildSQLLog(MObjModal.ActivityLog, trans)
                    UtilityDAL.BuildActivityLog(MObjModal.ActivityLog, trans)

                    ' The new STR's ID is taken as the largest str_id, read on the same
                    ' transaction right after the insert.
                    SQL = "Select max(str_id) From TBLSTRS"
                    Dim rowChain As DataRow = objreports.ReturnDataRow(SQL, trans)
                    If Not (rowChain Is Nothing) Then
                        ' Stored as text and used in the chain link, the item inserts and the
                        ' price update.
                        str_id = rowChain.Item(0)
                    End If

                    ' Links the original STR to the new one; GetSTRChainList reads these links in
                    ' insert order.
                    SQL = " Insert Into tblStrChain (Str_ID, next_str_id) VALUES (" & ObjDataTable(x)("StrMasterID") & ", " & str_id & ")"
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, SQL)

                    MObjModal.ActivityLog.SQLType = "Insert"
                    MObjModal.ActivityLog.TableName = "tblStrChain"
                    MObjModal.ActivityLog.SQL = SQL
                    MObjModal.ActivityLog.ShopIDList = ObjDataTable(x)("DispatchShopId") & "," & ObjDataTable(x)("ReceiveShopId")
                    UtilityDAL.BuildSQLLog(MObjModal.ActivityLog, trans)
                    UtilityDAL.BuildActivityLog(MObjModal.ActivityLog, trans)
                End If
                ' Each row becomes an item of the current new STR, with str_quantity and
                ' Dispatch_Quantity both set to DispatchQty and Net_Dispatch_qty set to 0.
                SQL = "Insert INTO tblStrItems (Str_ID, Product_Item_id, str_quantity, Dispatch_Quantity," _
                & " Dispatch_Shop_ID, Receive_Shop_ID, Net_Dispatch_qty) VALUES (" & str_id _
                & "," & ObjDataTable(x)("ProductItemId") & "," & ObjDataTable(x)("DispatchQty") & "," & ObjDataTable(x)("DispatchQty") _
                & "," & ObjDataTable(x)("DispatchShopId") & "," & ObjDataTable(x)("ReceiveShopId") & ",0)"

                SQLHelper.ExecuteScaler(trans, CommandType.Text, SQL)
                MObjModal.ActivityLog.SQLType = "Insert"
                MObjModal.ActivityLog.TableName = "tblStrItems"
                MObjModal.ActivityLog.SQL = SQL
                MObjModal.ActivityLog.ShopIDList = ObjDataTable(x)("DispatchShopId") & "," & ObjDataTable(x)("ReceiveShopId")
                UtilityDAL.BuildSQLLog(MObjModal.ActivityLog, trans)
                UtilityDAL.BuildActivityLog(MObjModal.ActivityLog, trans)

                ' When the next row starts another dispatch shop, prices for the STR just finished
                ' are filled now. The x + 1 check prevents reading past the last row, whose STR is
                ' priced after the loop.
                If (x + 1 <> ObjDataTable.Count) AndAlso (ObjDataTable(x)("DispatchShopId") <> ObjDataTable(x + 1)("DispatchShopId")) Then

                    ' Copies the current selling price (the price row with no end_date) and the
                    ' average cost, or 0 when it is NULL, onto every item of the STR.
                    SQL = "Update tblStrItems SET tblStrItems.product_price = tblDefProductPrice.product_price, " _
                    & "tblStrItems.cost_price = ISNULL(tblProductItem.[Avg_Cost_Price ], 0) " _
                    & " FROM tblStrItems INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID " _
                    & " INNER JOIN  tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
                    & " Where (tblStrItems.str_id = " & str_id & ") " _
                    & " And (tblDefProductPrice.end_date Is Null) "
                    ' Executed on the caller's transaction like all other statements here.
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, SQL)
                    MObjModal.ActivityLog.SQLType = "Update"
                    MObjModal.ActivityLog.TableName = "tblStrItems"
                    MObjModal.ActivityLog.SQL = SQL
                    MObjModal.ActivityLog.ShopIDList = ObjDataTable(x)("DispatchShopId") & "," & ObjDataTable(x)("ReceiveShopId")
                    UtilityDAL.BuildSQLLog(MObjModal.ActivityLog, trans)
                    UtilityDAL.BuildActivityLog(MObjModal.ActivityLog, trans)
                End If

                ' Remembers the last row's shops for the log entry of the final price update.
                strnext_str_id = ObjDataTable(x)("DispatchShopId")
                strReceiveShopID = ObjDataTable(x)("ReceiveShopId")
            Next

            ' Prices the last STR created, which the in-loop check never reaches.
            SQL = "Update tblStrItems SET tblStrItems.product_price = tblDefProductPrice.product_price, " _
            & "tblStrItems.cost_price = ISNULL(tblProductItem.[Avg_Cost_Price ], 0) " _
            & " FROM tblStrItems INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID " _
            & " INNER JOIN  tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " _
            & " Where (tblStrItems.str_id = " & str_id & ") " _
            & " And (tblDefProductPrice.end_date Is Null) "
            SQLHelper.ExecuteScaler(trans, CommandType.Text, SQL)
            MObjModal.ActivityLog.SQLType = "Update"
            MObjModal.ActivityLog.TableName = "tblStrItems"
            MObjModal.ActivityLog.SQL = SQL
            ' ShopIDList uses the last row's dispatch and receive shops.
            MObjModal.ActivityLog.ShopIDList = strnext_str_id & "," & strReceiveShopID
            UtilityDAL.BuildSQLLog(MObjModal.ActivityLog, trans)
            UtilityDAL.BuildActivityLog(MObjModal.ActivityLog, trans)
        Catch ex As SqlException
            ' Only SQL errors are caught, and they are rethrown without rollback, leaving that
            ' decision to the caller that owns the transaction.
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns False when AllowNewSTRInAdjustment is off and the given STR was itself created as a
    ''' chain follow-on; otherwise True.
    ''' </summary>
    Public Function CheckNewSTRsAllowedInAdjustment(ByVal intSTR As Integer) As Boolean
        Dim strSQL As String = ""
        Dim intSTRCount As Integer = 0
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)

        Conn.Open()
        ' The transaction exists only so DALReports can run its read; it is never committed and is
        ' disposed in Finally.
        Dim Trans As SqlClient.SqlTransaction = Conn.BeginTransaction
        Try

        ' With the system setting on, new STRs are always allowed and the chain check is skipped.
        Dim blnPermission As Boolean = Utility.GetSystemConfigurationValue("AllowNewSTRInAdjustment")
        If blnPermission = False Then
            '' Check for new STRs are inserted in adjustment.
            strSQL = " SELECT COUNT(str_chain_id) AS Record_Count " _
            & "From tblStrChain WHERE (next_str_id = " & intSTR & ") "
            Dim objReports1 As New DAL.DALReports()
            ' Counts tblStrChain rows that name this STR as next_str_id, meaning it came from an
            ' earlier adjustment.
            Dim row As DataRow = objReports1.ReturnDataRow(strSQL, Trans)
            If Not (row Is Nothing) Then
                intSTRCount = CInt(row.Item("Record_Count"))
            End If
            ' A count of 1 or more, for example 1 link, returns False; 0 returns True.
            If intSTRCount >= 1 Then
                Return False
            Else
                Return True
            End If
        End If
        ' Reached only when the setting allows new STRs in adjustment.
        Return True
        Finally
            ' Disposing the uncommitted transaction ends it without saving, then the connection is
            ' closed and disposed.
            Trans.Dispose()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
            Conn.Dispose()
        End Try

    End Function

    Private Enum EnumUpdateMode
        DispatchReceipt
        Adjustment
    End Enum

End Class
