Imports System.Data.SqlClient
Imports Utility.Utility
Imports System.IO
Imports System.Drawing

''' <summary>
''' Stores purchase orders and their detail lines in SQL Server through SQL text built by string
''' concatenation, and supplies the figures that a purchase-order screen uses to suggest order
''' quantities. Write methods either open their own connection and transaction, then commit or roll
''' back, or join a transaction the caller passes in. The DatalogEntery flag, read from system
''' configuration in the constructor, switches most statements between two forms. When it is set,
''' rows are further narrowed to the PO's shop_id and UserType, and new ids come from
''' DALReports.GetMaxID instead of SCOPE_IDENTITY. Header writes, detail writes and their SQL and
''' activity log entries through UtilityDAL share one transaction, so a failure at any step undoes
''' all of them. Read methods return DataTables built from joins of the product, size, colour,
''' price, inventory and order tables.
''' </summary>
Public Class PurchaseOrderDAL

    ''' <summary>
    ''' Holds the DataLogEntery configuration value, and nearly every method branches on it. It
    ''' stays False when the constructor cannot read or convert the setting, so the unscoped SQL is
    ''' the default.
    ''' </summary>
    Dim DatalogEntery As Boolean = False
    Public Sub New()
        Try
            ' Convert.ToBoolean accepts "True" or "False" in any letter case. The empty Catch
            ' means a missing or unparsable value leaves the field at False instead of failing
            ' construction.
            DatalogEntery = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rejects a PO dated on or before the shop's latest closed physical inventory check, meaning a
    ''' check with Status '2'. The rejection is an exception carrying the message. isNull(max(...),
    ''' 0) turns "no closed check" into SQL Server's base datetime, which is earlier than any
    ''' ordinary PO date, so a shop that has never closed a check always passes.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objPO As Model.PurchaseOrder) As Boolean

        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()

        Dim str As String
        Dim CheckDate As Date = Nothing

        Try

            str = "Select isNull(max(Check_Date), 0) as Check_Date from " & DB_OWNER & "tblPhysicalInventoryChecks WHERE Shop_ID = " & objPO.shop_id & " AND Status = '2'"

            ' The scalar runs inside a transaction that is opened only for this read. The
            ' transaction is committed straight after the read, before the date comparison.
            CheckDate = SQLHelper.ExecuteScaler(Transaction, CommandType.Text, str, Nothing)
            Transaction.Commit()

            ' The test is >=, so a PO dated at exactly the closing instant is also refused. For
            ' example, a closing check and a PO that share the same date and time give CheckDate
            ' >= po_date, and the exception is thrown.
            If CheckDate >= objPO.po_date Then
                Throw New Exception("Date Can't be less than last closing date")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Applies the same closing-date rule as IsValidateForSave before an existing PO is changed.
    ''' The query has no isNull, so a NULL result is handled in code.
    ''' </summary>
    Public Function isValidateForUpdate(ByVal objPO As Model.PurchaseOrder) As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Try
            Dim str As String
            Dim Date1 As Date
            str = "Select max(Check_Date) as Check_Date from " & DB_OWNER & "tblPhysicalInventoryChecks WHERE Shop_ID = " & objPO.shop_id & " AND Status = '2'"

            ' A shop with no closed audit has no date (NULL): nothing to compare, as the delete check
            ' takes it (isNull(..., 0)).
            Dim objCheckDate As Object = SQLHelper.ExecuteScaler(Connection.BeginTransaction, CommandType.Text, str, Nothing)
            If Not IsDBNull(objCheckDate) Then Date1 = objCheckDate
            ' When the query returned NULL, Date1 keeps the default Date value, the earliest
            ' possible date. Any real po_date is later than that, so no exception is thrown.
            If Date1 >= objPO.po_date Then
                Throw New Exception("Can't delete last closing date")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs three checks in a fixed order before a PO may be deleted, and throws on the first one
    ''' that fails. The PO date must be after the last closed audit, the PO must not already be
    ''' closed (status 2), and no supplier invoice may reference it. It returns True only when all
    ''' three pass.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objPO As Model.PurchaseOrder) As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()

        Try
            Dim str As String
            Dim Date1 As Date
            Dim sdrPO As SqlDataReader

            ' A shop with no closed audit gets isNull's 0, so the date test passes. For a shop
            ' whose last closed audit is later than the PO date, the first exception is thrown and
            ' the status and invoice checks never run.
            str = "Select isNull(max(Check_Date), 0) as Check_Date from " & DB_OWNER & "tblPhysicalInventoryChecks WHERE Shop_ID = " & objPO.shop_id & " AND Status = '2'"
            Date1 = SQLHelper.ExecuteScaler(Connection.BeginTransaction, CommandType.Text, str, Nothing)
            If Date1 >= objPO.po_date Then
                Throw New Exception("PO date is less than last physical audit date, can't be deleted")
            Else
                ' With the flag off, the closed-status lookup matches on po_id alone. With the
                ' flag on, it also requires the PO's shop_id and UserType, the same scoping that
                ' the flag-on inserts write.
                If DatalogEntery = False Then
                    str = "select status from " & DB_OWNER & "tblpurchaseorders WHERE po_id = " & objPO.po_id & " AND Status = 2"
                Else
                    str = "select status from " & DB_OWNER & "tblpurchaseorders WHERE po_id = " & objPO.po_id & " AND Status = 2 and shop_id = " & objPO.shop_id & " and UserType = '" & Replace(objPO.UserType, "'", "''") & "'"
                End If

                ' Both readers run on their own connections from CON_STR rather than on the
                ' transaction opened for the date read. Using disposes each reader before the next
                ' query is built.
                sdrPO = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                Using sdrPO
                    If sdrPO.HasRows Then
                        Throw New Exception("PO Status has been closed, Can't be deleted")
                    End If
                End Using

                ' The two branches build identical text, so the supplier-invoice check is always
                ' scoped by po_id and shop_id whatever the flag. The inner join to
                ' tblPurchaseOrders only keeps invoices whose PO row still exists.
                If DatalogEntery = False Then
                    str = "SELECT tblSupplierInvoice.po_id FROM tblPurchaseOrders INNER JOIN tblSupplierInvoice ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id where tblSupplierInvoice.po_id=" & objPO.po_id & " and  tblSupplierInvoice.shop_id = " & objPO.shop_id
                Else
                    str = "SELECT tblSupplierInvoice.po_id FROM tblPurchaseOrders INNER JOIN tblSupplierInvoice ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id where tblSupplierInvoice.po_id=" & objPO.po_id & " and  tblSupplierInvoice.shop_id = " & objPO.shop_id
                End If
                sdrPO = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                Using sdrPO
                    ' A single invoice row is enough to block deletion. The exception text is the
                    ' literal gstrMsgReceiptsExist, which the caller receives as the message.
                    If sdrPO.HasRows Then
                        Throw New Exception("gstrMsgReceiptsExist")
                    End If
                End Using
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Saves one PO, with its detail lines and logs, in a transaction of its own, and closes the
    ''' connection in every case through Finally. po_no is inserted exactly as set on the object, so
    ''' the caller must fill it first, for example from GetPONo.
    ''' </summary>
    Public Function Add(ByVal objPO As Model.PurchaseOrder) As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()
        Try
            Add(objPO, Transaction)
            Transaction.Commit()
            Return True
        Catch ex As SqlException
            ' Both catch blocks roll back before rethrowing, so a failure in the header insert, a
            ' detail insert or a log write leaves no partial PO behind.
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves several POs in one transaction, so either all of them are stored or none are. Each PO
    ''' is numbered in the loop from the same next-number query. An empty list commits nothing when
    ''' the flag is off. When the flag is on, objPOs(0) fails on an empty list, and the transaction
    ''' is rolled back.
    ''' </summary>
    Public Function Add(ByVal objPOs As List(Of Model.PurchaseOrder)) As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()
        Try
            Dim str As String = ""
            If DatalogEntery = False Then
                str = "Select (isNull(max(po_no), 0) + 1) As NextPoNo from " & DB_OWNER & "tblPurchaseOrders "
            Else
                ' In flag mode, the number sequence is scoped to the first PO's shop_id and
                ' UserType, and that scope is reused for every PO in the list.
                str = " Select (isNull(max(po_no), 0) + 1) As NextPoNo from " & DB_OWNER & "tblPurchaseOrders  where shop_id = " & objPOs(0).shop_id & " and UserType ='" & Replace(objPOs(0).UserType, "'", "''") & "'"
            End If

            For Each objPO As Model.PurchaseOrder In objPOs

                ' The next-number query runs inside the open transaction, so it sees the rows
                ' inserted by earlier iterations. If the highest po_no is 41, the first PO gets
                ' 42, and after its insert the second gets 43. The value is the first column of
                ' the row returned by DALReports.ReturnDataRow.
                objPO.po_no = (New DALReports).ReturnDataRow(str, Transaction)(0)

                Add(objPO, Transaction)
            Next

            Transaction.Commit()
            Return True
        Catch ex As SqlException
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one header row, then its details, and then writes the logs, all on the caller's
    ''' transaction. po_id must be known before AddDetail runs, because every detail row is written
    ''' with objPO.po_id. comments, Destination_address and po_ref_no must not be Nothing, because
    ''' Trim is called on them.
    ''' </summary>
    Private Function Add(ByVal objPO As Model.PurchaseOrder, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim str As String

            If DatalogEntery = False Then
                ' Dates are written as "yyyy/MM/dd hh:mm:ss tt", a 12-hour clock with an AM/PM
                ' marker, so 14:05 is written as "02:05:00 PM". Text values have their single
                ' quotes doubled before being placed in the literal.
                str = "Insert into " & DB_OWNER & "tblPurchaseOrders    (po_no, po_date,po_inv_level, supplier_id, status, po_type, comments, Delivery_Date , Destination_address,Payment_Terms, po_ref_no, shop_id) " _
                  & "Values(" & objPO.po_no & ", '" & Format(objPO.po_date, "yyyy/MM/dd hh:mm:ss tt") & "', '" & Replace(objPO.po_inv_level, "'", "''") & "', " & objPO.supplier_id & ", N'" & objPO.status & "', N'" & Replace(objPO.po_type, "'", "''") & "', N'" & objPO.comments.Trim.Replace("'", "''") & "', '" & Format(objPO.Delivery_Date, "yyyy/MM/dd hh:mm:ss tt") & "', " _
                  & "N'" & objPO.Destination_address.Trim.Replace("'", "''") & "', N'" & Replace(objPO.Payment_Terms, "'", "''") & "', N'" & objPO.po_ref_no.Trim.Replace("'", "''") & "', '" & objPO.shop_id & "') " _
                  & "Select SCOPE_IDENTITY()"

                ' SELECT SCOPE_IDENTITY() is appended to the INSERT so that one round trip returns
                ' the identity this insert generated. Convert.ToInt32 turns the returned numeric
                ' into the po_id used by the detail rows.
                objPO.po_id = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, str, Nothing))
            Else
                ' In flag mode, po_id is not generated by the table. It is the value
                ' DALReports.GetMaxID returns for tblPurchaseOrders.po_id and this shop inside the
                ' same transaction, and it is then written explicitly in the INSERT.
                objPO.po_id = (New DALReports).GetMaxID("tblPurchaseOrders", "po_id", objPO.shop_id, trans)

                str = "Insert into " & DB_OWNER & "tblPurchaseOrders    (po_id, po_no, po_date,po_inv_level, supplier_id, status, po_type, comments, Delivery_Date , Destination_address,Payment_Terms, po_ref_no, shop_id, UserType) " _
                   & "Values(" & objPO.po_id & ", " & objPO.po_no & ", '" & Format(objPO.po_date, "yyyy/MM/dd hh:mm:ss tt") & "', '" & Replace(objPO.po_inv_level, "'", "''") & "', " & objPO.supplier_id & ", N'" & objPO.status & "', N'" & Replace(objPO.po_type, "'", "''") & "', N'" & objPO.comments.Trim.Replace("'", "''") & "', '" & Format(objPO.Delivery_Date, "yyyy/MM/dd hh:mm:ss tt") & "', " _
                   & "N'" & objPO.Destination_address.Trim.Replace("'", "''") & "', N'" & Replace(objPO.Payment_Terms, "'", "''") & "', N'" & objPO.po_ref_no.Trim.Replace("'", "''") & "', '" & objPO.shop_id & "', '" & Replace(objPO.UserType, "'", "''") & "')"


                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
            End If

            ' ActivityLog is the PO's own object, and its fields are overwritten step by step. The
            ' SQL log records the header statement before AddDetail runs, so header and detail
            ' entries are logged in statement order.
            objPO.ActivityLog.SQLType = "INSERT"
            objPO.ActivityLog.TableName = "tblPurchaseOrders"
            objPO.ActivityLog.SQL = str
            Call UtilityDAL.BuildSQLLog(objPO.ActivityLog, trans)
            AddDetail(objPO, trans)
            ' FormAction, RefType and LogRef are set only after the details are stored. This gives
            ' one activity entry per saved PO, referenced by its po_no.
            objPO.ActivityLog.FormAction = "Save"
            objPO.ActivityLog.RefType = "PO No."
            objPO.ActivityLog.LogRef = objPO.po_no
            UtilityDAL.BuildActivityLog(objPO.ActivityLog, trans)

            Return True
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Inserts every line in objPO.PurchaseOrderDetail under objPO.po_id, using the caller's
    ''' transaction, and writes one SQL log per line through that line's own ActivityLog. An empty
    ''' detail list inserts nothing. Each line's shop_id comes from the detail object, not from the
    ''' header.
    ''' </summary>
    Public Function AddDetail(ByVal objPO As Model.PurchaseOrder, ByVal trans As SqlTransaction) As Boolean
        Dim str As String

        Try
            For Each objPoDetail As Model.PurchaseOrderDetail In objPO.PurchaseOrderDetail
                If DatalogEntery = False Then
                    str = "insert into " & DB_OWNER & "tblpurchaseorderdetail " _
                    & "(po_id,product_item_id,po_qty,Product_Unit_Price,Purchase_Unit, Purchase_factor,SaleTax,Net_Unit_Rate,Product_Retail_Price,Supplier_Article_code,shop_id, comments)  values(" & objPO.po_id & "," & objPoDetail.product_item_id & ", " & objPoDetail.po_qty & " , " & objPoDetail.Product_Unit_Price & ",N'" & Replace(objPoDetail.Purchase_Unit, "'", "''") & "'," & objPoDetail.Purchase_factor & ", " & objPoDetail.SaleTax & "  , " & objPoDetail.Net_Unit_Rate & ", " & objPoDetail.Product_Retail_Price & ", N'" & Replace(objPoDetail.Supplier_Article_code, "'", "''") & "'," & objPoDetail.shop_id & ", N'" & objPoDetail.Comments.Trim.Replace("'", "''") & "' ) " _
                    & "Select SCOPE_IDENTITY()"

                    ' With the flag off, each insert returns its identity through SCOPE_IDENTITY,
                    ' and the value is stored back on the detail object as po_detail_id.
                    objPoDetail.po_detail_id = Convert.ToInt64(SQLHelper.ExecuteScaler(trans, CommandType.Text, str))
                Else
                    Dim objDAL As New DALReports
                    ' With the flag on, the id comes from DALReports.GetMaxID for the detail table
                    ' and the header's shop. It is kept in this local variable and used only in
                    ' the INSERT text.
                    Dim po_detail_ID As Integer = objDAL.GetMaxID("tblpurchaseorderdetail", "po_detail_id", objPO.shop_id, trans)

                    str = "insert into " & DB_OWNER & "tblpurchaseorderdetail (po_detail_id, po_id,product_item_id,po_qty,Product_Unit_Price,Purchase_Unit, Purchase_factor,SaleTax,Net_Unit_Rate,Product_Retail_Price,Supplier_Article_code,shop_id, comments, UserType) " _
                    & " values(" & po_detail_ID & ", " & objPO.po_id & "," & objPoDetail.product_item_id & ", " & objPoDetail.po_qty & " , " & objPoDetail.Product_Unit_Price & ",N'" & Replace(objPoDetail.Purchase_Unit, "'", "''") & "'," & objPoDetail.Purchase_factor & ", " & objPoDetail.SaleTax & "  , " & objPoDetail.Net_Unit_Rate & ", " & objPoDetail.Product_Retail_Price & ", N'" & Replace(objPoDetail.Supplier_Article_code, "'", "''") & "'," & objPoDetail.shop_id & ", N'" & objPoDetail.Comments.Trim.Replace("'", "''") & "', '" & Replace(objPO.UserType, "'", "''") & "')"

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
                End If
                ' Each line is logged with its own statement right after it executes, so a log
                ' failure on any line aborts the whole caller transaction.
                objPoDetail.ActivityLog.SQLType = "INSERT"
                objPoDetail.ActivityLog.TableName = "tblPurchaseOrderDetail"
                objPoDetail.ActivityLog.SQL = str
                UtilityDAL.BuildSQLLog(objPoDetail.ActivityLog, trans)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the header fields (date, supplier, status, comments, delivery date, address,
    ''' reference and shop), then reconciles the detail lines through UpdateDetail, all in one
    ''' transaction. po_no, po_type, po_inv_level and Payment_Terms are not changed by this
    ''' statement.
    ''' </summary>
    Public Function Update(ByVal objPO As Model.PurchaseOrder) As Boolean

        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()
        Try
            Dim str As String
            If DatalogEntery = False Then
                str = "UPDATE " & DB_OWNER & "tblPurchaseOrders SET " & _
                        "   po_date= '" & Format(objPO.po_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                        "   supplier_id= " & objPO.supplier_id & ", " & _
                        "   status=  N'" & objPO.status & "', " & _
                        "  comments= N'" & objPO.comments.Trim.Replace("'", "''") & "', " & _
                        "   Delivery_Date= '" & Format(objPO.Delivery_Date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                        "   Destination_address= N'" & objPO.Destination_address.Trim.Replace("'", "''") & "', " & _
                        "   po_ref_no= N'" & objPO.po_ref_no.Trim.Replace("'", "''") & "', " & _
                        "   shop_id=" & objPO.shop_id & _
                        "   Where po_id = " & objPO.po_id
            Else
                ' In flag mode, the WHERE clause also requires the stored shop_id and UserType to
                ' match. A PO that belongs to another shop or user type is then left untouched,
                ' without raising an error.
                str = "UPDATE " & DB_OWNER & "tblPurchaseOrders SET " & _
                        "   po_date= '" & Format(objPO.po_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                        "   supplier_id= " & objPO.supplier_id & ", " & _
                        "   status=  N'" & objPO.status & "', " & _
                        "  comments= N'" & objPO.comments.Trim.Replace("'", "''") & "', " & _
                        "   Delivery_Date= '" & Format(objPO.Delivery_Date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                        "   Destination_address= N'" & objPO.Destination_address.Trim.Replace("'", "''") & "', " & _
                        "   po_ref_no= N'" & objPO.po_ref_no.Trim.Replace("'", "''") & "', " & _
                        "   shop_id=" & objPO.shop_id & _
                        "   Where po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(Transaction, CommandType.Text, str)
            objPO.ActivityLog.SQLType = "UPDATE"
            objPO.ActivityLog.TableName = "tblPurchaseOrders"
            objPO.ActivityLog.SQL = str
            Call UtilityDAL.BuildSQLLog(objPO.ActivityLog, Transaction)

            ' UpdateDetail reuses objPO.ActivityLog and overwrites its SQLType, TableName and SQL.
            ' That is why FormAction, RefType and LogRef are set only afterwards, for the single
            ' activity entry of this update.
            UpdateDetail(Transaction, objPO)
            objPO.ActivityLog.FormAction = "Update"
            objPO.ActivityLog.RefType = "PO No."
            objPO.ActivityLog.LogRef = objPO.po_no
            UtilityDAL.BuildActivityLog(objPO.ActivityLog, Transaction)
            Transaction.Commit()
            Return True
        Catch ex As SqlException
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try

    End Function
    ''' <summary>
    ''' Makes the stored detail rows match objPO.PurchaseOrderDetail, using the caller's
    ''' transaction. A line with zero quantity is deleted, a line with po_detail_id 0 is inserted,
    ''' and any other line is updated. Then every row of this PO and shop whose id is not in the
    ''' collected list is deleted. For example, stored ids 10, 11 and 12 with a list holding 10 (qty
    ''' 5), 12 (qty 0) and a new line that gets 15 leave detailIDs as "10,15", so row 11 is removed
    ''' at the end.
    ''' </summary>
    Public Function UpdateDetail(ByVal trans As SqlTransaction, ByVal objPO As Model.PurchaseOrder) As Boolean
        Dim detailIDs As String = String.Empty
        Dim str As String
        Try
            For Each objPoDetail As Model.PurchaseOrderDetail In objPO.PurchaseOrderDetail
                Dim lngID As Integer
                ' Zero quantity means the line is removed. The delete matches po_id (taken from
                ' the detail object) and product_item_id, not po_detail_id, and the line's id is
                ' not added to detailIDs.
                If objPoDetail.po_qty = 0 Then
                    If DatalogEntery = False Then
                        str = "Delete from " & DB_OWNER & "tblPurchaseOrderDetail" & _
                              " Where (po_id = " & objPoDetail.po_id & ") And (product_item_id = " & objPoDetail.product_item_id & ")"
                    Else
                        str = "Delete from " & DB_OWNER & "tblPurchaseOrderDetail" & _
                              " Where (po_id = " & objPoDetail.po_id & ") And (product_item_id = " & objPoDetail.product_item_id & ") and Shop_ID = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
                    End If

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
                    objPO.ActivityLog.SQLType = "DELETE"
                ElseIf objPoDetail.po_detail_id = 0 Then
                    If DatalogEntery = False Then
                        str = "insert into " & DB_OWNER & "tblpurchaseorderdetail " _
                        & "(po_id,product_item_id,po_qty,Product_Unit_Price,Purchase_Unit, Purchase_factor,SaleTax,Net_Unit_Rate,Product_Retail_Price,Supplier_Article_code,shop_id, comments)  values(" & objPO.po_id & "," & objPoDetail.product_item_id & ", " & objPoDetail.po_qty & " , " & objPoDetail.Product_Unit_Price & ",N'" & Replace(objPoDetail.Purchase_Unit, "'", "''") & "'," & objPoDetail.Purchase_factor & ", " & objPoDetail.SaleTax & "  , " & objPoDetail.Net_Unit_Rate & ", " & objPoDetail.Product_Retail_Price & ", N'" & Replace(objPoDetail.Supplier_Article_code, "'", "''") & "'," & objPoDetail.shop_id & ", N'" & objPoDetail.Comments.Trim.Replace("'", "''") & "' ) " _
                        & "Select SCOPE_IDENTITY() "

                        ' The SCOPE_IDENTITY value is converted implicitly to the Integer lngID,
                        ' so it can be added to the list of ids to keep.
                        lngID = SQLHelper.ExecuteScaler(trans, CommandType.Text, str)
                        objPO.ActivityLog.SQLType = "INSERT"
                    Else
                        Dim objDAL As New DALReports
                        lngID = objDAL.GetMaxID("tblpurchaseorderdetail", "po_detail_id", objPO.shop_id, trans)
                        str = "insert into " & DB_OWNER & "tblpurchaseorderdetail (po_detail_id, po_id,product_item_id,po_qty,Product_Unit_Price,Purchase_Unit, Purchase_factor,SaleTax,Net_Unit_Rate,Product_Retail_Price,Supplier_Article_code,shop_id, comments, UserType) " _
                        & " values(" & lngID & ", " & objPO.po_id & "," & objPoDetail.product_item_id & ", " & objPoDetail.po_qty & " , " & objPoDetail.Product_Unit_Price & ",N'" & Replace(objPoDetail.Purchase_Unit, "'", "''") & "'," & objPoDetail.Purchase_factor & ", " & objPoDetail.SaleTax & "  , " & objPoDetail.Net_Unit_Rate & ", " & objPoDetail.Product_Retail_Price & ", N'" & Replace(objPoDetail.Supplier_Article_code, "'", "''") & "'," & objPoDetail.shop_id & ", N'" & objPoDetail.Comments.Trim.Replace("'", "''") & "','" & Replace(objPO.UserType, "'", "''") & "' )   "

                        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
                        objPO.ActivityLog.SQLType = "INSERT"
                    End If
                    ' detailIDs is built as a comma-separated list, for example "10,15", for the
                    ' NOT IN clause below. The first id is added without a leading comma.
                    If detailIDs = String.Empty Then
                        detailIDs = lngID
                    Else
                        detailIDs = detailIDs & "," & lngID
                    End If
                Else
                    ' An existing line only has its quantity, comments, unit price and shop_id
                    ' rewritten. The product, unit, factor, tax and net rate stay as stored.
                    If DatalogEntery = False Then
                        str = "Update " & DB_OWNER & "tblPurchaseorderDetail " & _
                                                    "Set    po_qty =  " & objPoDetail.po_qty & ", " & _
                                                    "   Comments =   N'" & objPoDetail.Comments.Trim.Replace("'", "''") & "', " & _
                                                    "   Product_Unit_Price =  " & objPoDetail.Product_Unit_Price & "," & _
                                                    "   shop_id  =  " & objPoDetail.shop_id & _
                                                    "   Where po_detail_id = " & objPoDetail.po_detail_id & ""
                    Else
                        str = "Update " & DB_OWNER & "tblPurchaseorderDetail " & _
                                                    "Set    po_qty =  " & objPoDetail.po_qty & ", " & _
                                                    "   Comments =   N'" & objPoDetail.Comments.Trim.Replace("'", "''") & "', " & _
                                                    "   Product_Unit_Price =  " & objPoDetail.Product_Unit_Price & "," & _
                                                    "   shop_id  =  " & objPoDetail.shop_id & _
                                                    "   Where po_detail_id = " & objPoDetail.po_detail_id & " and po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
                    End If

                    ' The id is recorded before the UPDATE runs. The order does not matter,
                    ' because the list is only used by the final delete in the same transaction.
                    If detailIDs = String.Empty Then
                        detailIDs = objPoDetail.po_detail_id
                    Else
                        detailIDs = detailIDs & "," & objPoDetail.po_detail_id
                    End If

                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
                    objPO.ActivityLog.SQLType = "UPDATE"
                End If
                ' Every line is logged through the header's ActivityLog, with the SQLType set in
                ' its branch, instead of the detail's own log object.
                objPO.ActivityLog.TableName = "tblPurchaseorderDetail"
                objPO.ActivityLog.SQL = str
                UtilityDAL.BuildSQLLog(objPO.ActivityLog, trans)
            Next
            ' Removes the lines that the user dropped from the list. If no id was collected,
            ' because the list was empty or every quantity was zero, the clause becomes "not in (
            ' )". SQL Server then raises an error, and the caller's transaction is rolled back.
            If DatalogEntery = False Then
                str = "Delete from " & DB_OWNER & "tblPurchaseOrderDetail" & _
                              " Where  (po_detail_id not in ( " & detailIDs & ")) and po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id
            Else
                str = "Delete from " & DB_OWNER & "tblPurchaseOrderDetail" & _
                  " Where  (po_detail_id not in ( " & detailIDs & ")) and po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
            objPO.ActivityLog.SQL = str
            objPO.ActivityLog.TableName = "tblPurchaseOrderDetail"
            UtilityDAL.BuildSQLLog(objPO.ActivityLog, trans)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes the detail rows first and the header second, in one transaction, both filtered by
    ''' po_id and shop_id (and UserType in flag mode). This way no detail rows remain for the
    ''' removed header. It does not repeat the date, status or invoice checks made by
    ''' IsValidateForDelete.
    ''' </summary>
    Public Function Deleted(ByVal objPO As Model.PurchaseOrder) As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()
        Try
            Dim str As String
            If DatalogEntery = False Then
                str = "DELETE FROM " & DB_OWNER & "tblPurchaseOrderDetail " & _
                                " WHERE po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id
            Else
                str = "DELETE FROM " & DB_OWNER & "tblPurchaseOrderDetail " & _
                                " WHERE po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(Transaction, CommandType.Text, str)
            objPO.ActivityLog.SQLType = "DELETE"
            objPO.ActivityLog.TableName = "tblPurchaseOrderDetail"
            objPO.ActivityLog.SQL = str
            Call UtilityDAL.BuildSQLLog(objPO.ActivityLog, Transaction)

            If DatalogEntery = False Then
                str = "DELETE FROM " & DB_OWNER & "tblPurchaseOrders " & _
                                " WHERE po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id
            Else
                str = "DELETE FROM " & DB_OWNER & "tblPurchaseOrders " & _
                                " WHERE po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(Transaction, CommandType.Text, str)
            objPO.ActivityLog.SQLType = "DELETE"
            objPO.ActivityLog.TableName = "tblPurchaseOrders"
            objPO.ActivityLog.SQL = str
            Call UtilityDAL.BuildSQLLog(objPO.ActivityLog, Transaction)

            ' The activity entry is written last, after both deletes have been logged, and carries
            ' the deleted PO's po_no.
            objPO.ActivityLog.FormAction = "Delete"
            objPO.ActivityLog.RefType = "PO No."
            objPO.ActivityLog.LogRef = objPO.po_no
            Call UtilityDAL.BuildActivityLog(objPO.ActivityLog, Transaction)

            Transaction.Commit()
            Return True
        Catch ex As SqlException
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists purchase-type POs with one row per PO. Each row has a shop label such as "[ S01 ]
    ''' Main", summed order quantity and value, and a status text. The left joins keep POs that have
    ''' no supplier, shop or detail rows, whose sums come back NULL. strCondition is appended
    ''' straight after the po_type filter, so it must begin with a connective such as AND.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable

        Try
            Dim str As String
            ' Convert(Numeric, ...) has scale 0, so the quantity and value sums are rounded to
            ' whole numbers, for example 12.6 becomes 13. A Status other than 1 or 2 shows NULL.
            ' The ChangePOStatus column is a fixed caption text for every row.
            str = " SELECT '[ ' + " & DB_OWNER & "tblDefShops.shop_code + ' ] ' + " & DB_OWNER & "tblDefShops.shop_name As Shop, " & DB_OWNER & "tblPurchaseOrders.po_id AS [PO ID], " & DB_OWNER & "tblPurchaseOrders.po_date As [PO Date], " _
            & DB_OWNER & "tblPurchaseOrders.po_no AS [PO No], " & DB_OWNER & "tblPurchaseOrders.po_ref_no As [Ref No], " & DB_OWNER & "tblPurchaseOrders.supplier_id [Supplier ID], " _
            & DB_OWNER & "tblDefSuppliers.field_name AS [Supplier Name], " & DB_OWNER & "tblPurchaseOrders.Delivery_Date AS Delivery, " _
            & "Convert(Numeric, SUM(" & DB_OWNER & "tblPurchaseOrderDetail.po_qty)) AS [Order Qty], " & "Convert(Numeric, SUM(" & DB_OWNER & "tblPurchaseOrderDetail.po_qty * " & DB_OWNER & "tblPurchaseOrderDetail.Product_Unit_Price)) AS [Order Value], " _
            & DB_OWNER & "tblPurchaseOrders.po_inv_level As [Inv Level]  , Case Status " _
            & "   When 1 Then 'Open' " _
            & "   When 2 Then 'Close' " _
            & "   End " _
            & "    AS [PO Status], " & DB_OWNER & "tblPurchaseOrders.Destination_address AS [Address], " & "' Change PO Status ' AS ChangePOStatus "

            ' A UserType column is returned in both modes, so the table always has the same shape.
            ' With the flag off it is an empty string.
            If DatalogEntery = True Then
                str = str & ", " & DB_OWNER & "tblPurchaseOrders.UserType"
            Else
                str = str & ", '' as UserType"
            End If

            str = str & "   FROM " & DB_OWNER & "tblPurchaseOrders Left JOIN " & DB_OWNER & "tblDefSuppliers ON " & DB_OWNER & "tblPurchaseOrders.supplier_id = " & DB_OWNER & "tblDefSuppliers.supplier_id Left JOIN " & DB_OWNER & "tblPurchaseOrderDetail ON " & DB_OWNER & "tblPurchaseOrders.po_id = " & DB_OWNER & "tblPurchaseOrderDetail.po_id Left JOIN " _
            & "    " & DB_OWNER & "tblDefShops ON " & DB_OWNER & "tblPurchaseOrders.shop_id = " & DB_OWNER & "tblDefShops.shop_id " _
            & "   Where  " & DB_OWNER & "tblPurchaseOrders.po_type ='" & EnumTransactionType.Purchase.ToString & "' " & strCondition _
            & "   GROUP BY " & DB_OWNER & "tblPurchaseOrders.po_id, " & DB_OWNER & "tblPurchaseOrders.po_date, " _
            & DB_OWNER & "tblPurchaseOrders.po_no, " & DB_OWNER & "tblPurchaseOrders.po_ref_no, " & DB_OWNER & "tblPurchaseOrders.supplier_id, " _
            & DB_OWNER & "tblDefSuppliers.field_name , " & DB_OWNER & "tblPurchaseOrders.Delivery_Date, " & DB_OWNER & "tblPurchaseOrders.po_inv_level, " _
            & DB_OWNER & "tblPurchaseOrders.Status ,   " & _
            "'[ ' + " & DB_OWNER & "tblDefShops.shop_code + ' ] ' + " & DB_OWNER & "tblDefShops.shop_name, " & DB_OWNER & "tblPurchaseOrders.Destination_address "

            ' When UserType is selected as a real column, it must also appear in the GROUP BY, or
            ' SQL Server rejects the query.
            If DatalogEntery = True Then
                str = str & ", " & DB_OWNER & "tblPurchaseOrders.UserType"
            End If

            str = str & "  ORDER BY  '[ ' + " & DB_OWNER & "tblDefShops.shop_code + ' ] ' + " & DB_OWNER & "tblDefShops.shop_name  , " & DB_OWNER & "tblPurchaseOrders.po_id , " & DB_OWNER & "tblPurchaseOrders.po_date"

            Dim adp As New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable
            adp.Fill(dt)
            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Builds one suggested order row for one product at one shop. The steps are: the shop's stock,
    ''' the quantity still due on open POs (GetInTransitQty), the quantity dispatched on transfers
    ''' but not yet received, a target level or a sales total, and a unit rate from a three-step
    ''' fallback. From these it works out the order quantity, and then selects the product's
    ''' descriptive row with all of these numbers embedded as constants.
    ''' </summary>
    Public Function GetDetail(ByVal ShopID As Integer, ByVal Product_Item_ID As Integer, ByVal strLevelType As String, ByVal FromDate As Date, ByVal Todate As Date, Optional ByVal strCondition As String = "", Optional ByVal ShopIDs As String = "", Optional ByVal Group As Boolean = False) As DataTable
        Try
            Dim str As String

            str = " SELECT     isNull(SUM(quantity), 0) AS AvailableQty FROM  " & DB_OWNER & "tblShopProductInventory  WHERE  (shop_id =" & ShopID & ") AND (Product_Item_ID =" & Product_Item_ID & ") "
            Dim ShopInv As Double = Convert.ToDouble(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str))

            ' GetInTransitQty and the transfer query below do not filter by shop, so both
            ' in-transit figures cover every shop.
            Dim POQty As Double = GetInTransitQty(Product_Item_ID)

            Dim STRQty As Double
            str = " SELECT     IsNUll(SUM(" & DB_OWNER & "tblStrItems.dispatch_quantity), 0) AS Qty FROM         " & DB_OWNER & "tblStrs INNER JOIN " _
                    & "  " & DB_OWNER & "tblStrItems ON " & DB_OWNER & "tblStrs.str_id = " & DB_OWNER & "tblStrItems.str_id " _
                    & " WHERE     (" & DB_OWNER & "tblStrs.dispatch_status = 'Dispatched') AND (" & DB_OWNER & "tblStrs.receive_status = 'Awaited') AND (" & DB_OWNER & "tblStrItems.Product_Item_ID =" & Product_Item_ID & ") "

            STRQty = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)

            Dim InvLevel As Double
            Dim SaleQty As Double
            ' "None" means there is no target, and "Sale" means order what was sold. Any other
            ' value is placed directly into SUM(...), so it must be a column name of
            ' tblDefProductInvLevelNBlock.
            If strLevelType <> "None" AndAlso strLevelType <> "Sale" Then
                str = " SELECT     isNull(SUM(" & strLevelType & "), 0) AS inv_leve " _
                    & " FROM " & DB_OWNER & "tblDefProductInvLevelNBlock " _
                    & " WHERE  (shop_id = " & ShopID & ") AND (Product_Item_ID =" & Product_Item_ID & ") "

                InvLevel = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)
            ElseIf strLevelType = "Sale" Then
                ' Sums the quantity sold across the comma-separated ShopIDs from the start of
                ' FromDate through the whole of Todate. The upper bound is midnight after Todate,
                ' taken exclusively, so a Todate of the 7th gives sale_date < the 8th.
                str = " SELECT     SUM(" & DB_OWNER & "tblSalesLineItems.qty) FROM         " & DB_OWNER & "tblSales INNER JOIN " & _
                        " " & DB_OWNER & "tblSalesLineItems ON " & DB_OWNER & "tblSales.sale_id = " & DB_OWNER & "tblSalesLineItems.sale_id AND " & _
                        DB_OWNER & "tblSales.shop_id = " & DB_OWNER & "tblSalesLineItems.shop_id " & _
                        " Where " & DB_OWNER & "tblSales.shop_id in (" & ShopIDs & ") and sale_date >= '" & Format(FromDate.Date, "yyyyMMdd") & "' and sale_date < '" & _
                          Format(Todate.Date.AddDays(1), "yyyyMMdd") & "' and  " & DB_OWNER & "tblSalesLineItems.Product_Item_ID = " & Product_Item_ID & " "

                ' SUM over no matching rows returns NULL, which is mapped to 0. The same query is
                ' executed a second time to read the value when it is not NULL.
                If IsDBNull(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)) = True Then
                    SaleQty = 0
                Else
                    SaleQty = Convert.ToDouble(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str))
                End If
            End If

            Dim UnitRate As Double
            ' Takes the Gross_Unit_Price that this shop recorded at the product's latest purchase
            ' transaction_date. The MAX is taken over all shops, so if the latest purchase was at
            ' another shop, no row matches and the fallback below is used.
            str = "SELECT     Gross_Unit_Price FROM  " & DB_OWNER & "tblProductionInventory  WHERE  " _
                  & "   (transaction_date =  (SELECT     MAX(transaction_date)  FROM " & DB_OWNER & "tblProductionInventory AS tblProductionInventory_1     WHERE  (Product_Item_ID = " & Product_Item_ID & ") and Batch_type = 'Purchase') and Shop_ID =" & ShopID & " )  and (Product_Item_ID = " & Product_Item_ID & ") and Shop_ID = " & ShopID

            If IsDBNull(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)) = True Then
                UnitRate = 0
            Else
                UnitRate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)
            End If

            ' First fallback: the unit price on the most recent PO line for the product, meaning
            ' the highest po_detail_id in any shop.
            If UnitRate = 0.0 Then
                str = "SELECT     TOP 1 isnull(Product_Unit_Price, 0) AS Product_Unit_Price " & _
                      "  FROM         " & DB_OWNER & "tblPurchaseOrderDetail WHERE     (Product_Item_ID = " & Product_Item_ID & ") " & _
                      " ORDER BY po_detail_id DESC"
                UnitRate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)

                If UnitRate = 0.0 Then
                    ' Second fallback: the item's average cost multiplied by the product's
                    ' purchase conversion factor, or the average cost alone when the factor is
                    ' NULL or 0. An average cost of 40 with a factor of 12 gives 480.
                    str = "SELECT    case when( Pur_Con_factor is null or Pur_Con_Factor = 0 ) then   isNull(Avg_Cost_Price, 0) else  isNull(Avg_Cost_Price, 0) * Pur_Con_Factor  end  As Avg_Cost_Price   FROM         " & DB_OWNER & "tblProductItem inner Join " & DB_OWNER & "tbldefproducts on " & DB_OWNER & "tbldefproducts.Product_ID = " & DB_OWNER & "tblProductItem.Product_ID WHERE     (Product_Item_ID = " & Product_Item_ID & ")  "
                    UnitRate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)
                End If
            End If

            Dim OrderQty As Double

            ' Negative shop stock is left out of the subtraction rather than being allowed to
            ' raise the order. With a level of 100, shop stock 30, PO in transit 20 and transfers
            ' 10, the order is 40. With shop stock at −5, the order is 100 − (20 + 10) = 70.
            If ShopInv >= 0.0 Then

                If strLevelType = "Sale" Then
                    OrderQty = IIf(IsDBNull(SaleQty), 0, SaleQty)
                ElseIf strLevelType = "None" Then
                    OrderQty = 0.0
                Else
                    OrderQty = InvLevel - (ShopInv + POQty + STRQty)
                End If
            Else
                If strLevelType = "Sale" Then
                    OrderQty = IIf(IsDBNull(SaleQty), 0, SaleQty)
                ElseIf strLevelType = "None" Then
                    OrderQty = 0.0
                Else
                    OrderQty = InvLevel - (POQty + STRQty)
                End If
            End If

            ' An order quantity below zero, meaning stock is already above the target level, is
            ' shown as 0.
            If OrderQty < 0.0 Then
                OrderQty = 0.0
            End If

            ' The computed values are written into the SQL as CONVERT(NUMERIC(...)) literals. The
            ' join to tblDefProductPrice requires a price row with a NULL end_date, so a product
            ' with no open price returns an empty table.
            str = "SELECT     TOP 100 PERCENT " & DB_OWNER & "tblProductItem.Product_Item_ID AS [Product Item ID], "
            ' Only a configuration value of "FALSE", in any letter case, gives the composite
            ' product-size-colour code. Every other value shows the product number alone.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                str = str & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS [Product Code], "
            Else
                str = str & " dbo.tblDefProducts.Product_number AS [Product Code], "
            End If

            If Group = False Then
                str = str & "" _
                    & "   " & DB_OWNER & "tblDefProducts.item_name AS [Product Name], " & _
                    "                          " & DB_OWNER & "tblDefSizes.field_name AS Size, " & DB_OWNER & "tblDefCombinitions.field_name AS Color, " & _
                    " CONVERT( NUMERIC(12, " & gintAmountRound & " )," & UnitRate & ") As [Unit Rate], ISNULL(" & DB_OWNER & "tblDefProducts.Sale_Tax / 100, 0) AS [Sales Tax], " & _
                    "                           CONVERT( NUMERIC(12," & gintAmountRound & ")," & "(" & UnitRate & " * (isNull(dbo.tblDefProducts.Sale_Tax / 100, 0)) + " & UnitRate & ")) As ProductNRate, " & _
                    "ISNULL(cboDiscountTypes.field_name, 'Pcs') AS [Product Unit],  CONVERT( NUMERIC(12," & gintQtyRound & ")," & InvLevel & ") As [Inv Level], " & _
                    "                           CONVERT( NUMERIC(12," & gintQtyRound & ")," & ShopInv & ") As [Shop Inv],  CONVERT( NUMERIC(20," & gintQtyRound & ")," & POQty & ") As [PO Intransit],  " & _
                    "CONVERT( NUMERIC(20," & gintQtyRound & ")," & STRQty & ") As [STR Intransit],  CONVERT( NUMERIC(12," & gintQtyRound & ")," & OrderQty & ") As [Order Qty], 0 AS [Product Type], '' AS Comments, " & _
                    "                          Case " & DB_OWNER & "tblDefProducts.Pur_Con_factor When 0 Then 1 When NULL Then 1 Else " & DB_OWNER & "tblDefProducts.Pur_Con_factor End AS [Purchase Factor], " & _
                    "ISNULL(" & DB_OWNER & "tblDefProducts.Other_Code, 0) AS [Supplier Code], " & _
                    "                          " & DB_OWNER & "tblDefProductPrice.product_price AS [Product Price]    FROM         " & DB_OWNER & "tblDefProducts LEFT OUTER JOIN " & _
                    "                         " & DB_OWNER & "cboDiscountTypes ON " & DB_OWNER & "tblDefProducts.Pur_Con_Unit = " & DB_OWNER & "cboDiscountTypes.discount_type_id INNER JOIN " & _
                    "                         " & DB_OWNER & "tblProductItem ON " & DB_OWNER & "tblDefProducts.product_id = " & DB_OWNER & "tblProductItem.Product_ID INNER JOIN " & _
                    "                         " & DB_OWNER & "tblDefSizes ON " & DB_OWNER & "tblProductItem.Size_ID = " & DB_OWNER & "tblDefSizes.size_id INNER JOIN " & _
                    "                         " & DB_OWNER & "tblDefProductPrice ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblDefProductPrice.product_item_id INNER JOIN " & _
                    "                         " & DB_OWNER & "tblDefCombinitions ON " & DB_OWNER & "tblProductItem.Combinition_id = " & DB_OWNER & "tblDefCombinitions.combinition_id   " & _
                    " Where " & DB_OWNER & "tblProductItem.Product_Item_ID = " & Product_Item_ID & " AND                          (" & DB_OWNER & "tblDefProductPrice.end_date IS NULL)    ORDER BY " & DB_OWNER & "tblDefProducts.Product_number, " & DB_OWNER & "tblDefCombinitions.field_code, " & DB_OWNER & "tblDefSizes.field_code"
            Else
                ' The grouped layout adds a Manufaturer column through a left join to
                ' cboProductGender, so products without that link still return a row.
                str = str & "" _
                    & "      " & DB_OWNER & "tblDefProducts.item_name AS [Product Name], " & DB_OWNER & "tblDefSizes.field_name AS Size, " & DB_OWNER & "tblDefCombinitions.field_name AS Color, " & _
                    "   CONVERT( NUMERIC(12, " & gintAmountRound & " )," & UnitRate & ") As [Unit Rate], ISNULL(" & DB_OWNER & "tblDefProducts.Sale_Tax / 100, 0) AS [Sales Tax], " & _
                    "  CONVERT( NUMERIC(12," & gintAmountRound & ")," & "(" & UnitRate & " * (isNull(dbo.tblDefProducts.Sale_Tax / 100, 0)) + " & UnitRate & ")) As ProductNRate, " & _
                    " ISNULL(cboDiscountTypes.field_name, N'Pcs') AS [Product Unit],  CONVERT( NUMERIC(12," & gintQtyRound & ")," & InvLevel & ") As [Inv Level], " & _
                    "CONVERT( NUMERIC(12," & gintQtyRound & ")," & ShopInv & ") As [Shop Inv],  CONVERT( NUMERIC(20," & gintQtyRound & ")," & POQty & ") As [PO Intransit],  " & _
                    "CONVERT( NUMERIC(20," & gintQtyRound & ")," & STRQty & ") As [STR Intransit],  CONVERT( NUMERIC(12," & gintQtyRound & ")," & OrderQty & ") As [Order Qty], 0 AS [Product Type], '' AS Comments, " & _
                    " CASE " & DB_OWNER & "tblDefProducts.Pur_Con_factor WHEN 0 THEN 1 WHEN NULL THEN 1 ELSE " & DB_OWNER & "tblDefProducts.Pur_Con_factor END AS [Purchase Factor], " & _
                    " ISNULL(" & DB_OWNER & "tblDefProducts.Other_Code, 0) AS [Supplier Code], " & DB_OWNER & "tblDefProductPrice.product_price AS [Product Price], " & DB_OWNER & "cboProductGender.field_name as Manufaturer " & _
                    " FROM         " & DB_OWNER & "tblDefProducts LEFT OUTER JOIN " & _
                    " " & DB_OWNER & "cboDiscountTypes ON " & DB_OWNER & "tblDefProducts.Pur_Con_Unit = " & DB_OWNER & "cboDiscountTypes.discount_type_id INNER JOIN  " & _
                    " " & DB_OWNER & "tblProductItem ON " & DB_OWNER & "tblDefProducts.product_id = " & DB_OWNER & "tblProductItem.Product_ID INNER JOIN " & _
                    " " & DB_OWNER & "tblDefSizes ON " & DB_OWNER & "tblProductItem.Size_ID = " & DB_OWNER & "tblDefSizes.size_id INNER JOIN  " & _
                    " " & DB_OWNER & "tblDefProductPrice ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblDefProductPrice.product_item_id INNER JOIN   " & _
                    " " & DB_OWNER & "tblDefCombinitions ON " & DB_OWNER & "tblProductItem.Combinition_id = " & DB_OWNER & "tblDefCombinitions.combinition_id LEFT OUTER JOIN  " & _
                    " " & DB_OWNER & "cboProductGender ON " & DB_OWNER & "tblDefProducts.Gender = " & DB_OWNER & "cboProductGender.Product_Gender_ID " & _
                    " WHERE    " & DB_OWNER & "tblProductItem.Product_Item_ID = " & Product_Item_ID & " AND (" & DB_OWNER & "tblDefProductPrice.end_date IS NULL)  ORDER BY " & DB_OWNER & "tblDefProducts.Product_number, " & DB_OWNER & "tblDefCombinitions.field_code, " & DB_OWNER & "tblDefSizes.field_code "
            End If

            Dim adp As New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable
            adp.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Loads the lines of one PO, each joined to its product description. tblDetail holds every
    ''' product item that has an open price row, and tblValues holds the PO's detail lines with the
    ''' header's supplier and po_inv_level. Because of the inner join on product_item_id, a line
    ''' appears once for each open price row of its product, and not at all if there is none.
    ''' </summary>
    Public Function RetrieveRecord(ByVal PO_Id As Integer, ByVal UserType As String, Optional ByVal group As Boolean = False, Optional ByVal ShopID As Integer = 0) As DataTable
        Dim str As String
        Try
            If group Then
                ' The group form returns the same columns plus Manufaturer. Both forms need the
                ' same derived-table text appended below, which is why only the column list
                ' differs here.
                str = " SELECT TOP 100 PERCENT tblValues.po_detail_id [PODetailID], " & _
                          "tblDetail.Product_Item_ID [Product Item ID], tblDetail.ProductCode [Product Code], " & _
                          "tblDetail.ProductName [Product Name], tblDetail.ProductSize [Size], " & _
                          "tblDetail.Combinition [Color],  tblDetail.Product_number [Product No], " & _
                          "tblDetail.Other_Code [Other Code], tblDetail.product_price [Price], " & _
                          "Convert(Numeric(13," & gintAmountRound & "), tblValues.Product_Unit_Price) [Unit Rate], " & _
                          "Convert(Numeric(13," & gintQtyRound & "), tblValues.po_qty) [PO Qty], " & _
                          "tblValues.supplier_id [Supplier ID],   tblValues.[Level], tblValues.SaleTax [Sales Tax], " & _
                          "tblValues.Net_Unit_Rate [Net Unit Rate], Comments,tblDetail.Manufaturer " & _
                    " FROM (SELECT dbo.tblProductItem.Product_Item_ID, " & _
                          " "
            Else
                str = " SELECT TOP 100 PERCENT tblValues.po_detail_id [PODetailID], " & _
                          "tblDetail.Product_Item_ID [Product Item ID], tblDetail.ProductCode [Product Code], " & _
                          "tblDetail.ProductName [Product Name], tblDetail.ProductSize [Size], " & _
                          "tblDetail.Combinition [Color],  tblDetail.Product_number [Product No], " & _
                          "tblDetail.Other_Code [Other Code], tblDetail.product_price [Price], " & _
                          "Convert(Numeric(13," & gintAmountRound & "), tblValues.Product_Unit_Price) [Unit Rate], " & _
                          "Convert(Numeric(13," & gintQtyRound & "), tblValues.po_qty) [PO Qty], " & _
                          "tblValues.supplier_id [Supplier ID],   tblValues.[Level], tblValues.SaleTax [Sales Tax], " & _
                          "tblValues.Net_Unit_Rate [Net Unit Rate], Comments " & _
                    " FROM (SELECT dbo.tblProductItem.Product_Item_ID, " & _
                          " "
            End If

            ' The ProductCode choice follows the same "product_code_only" rule that GetDetail and
            ' GetProductInformation use, so codes match across these screens.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                str = str & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS ProductCode,  "
            Else
                str = str & " dbo.tblDefProducts.Product_number AS ProductCode , "
            End If

            ' With the flag off, the PO is identified by PO_Id alone, and UserType and ShopID are
            ' ignored. With the flag on, the header must also match UserType and ShopID, and the
            ' detail rows must carry the header's shop_id.
            If DatalogEntery = False Then
                If group Then
                    str = str & "                                              dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize, " & _
                                                  "                         dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code, " & _
                                                  "             dbo.tblDefProductPrice.product_price,dbo.cboProductGender.field_name as Manufaturer " & _
                                              "        FROM          dbo.tblDefProducts LEFT JOIN " & _
                                                  "                         dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN " & _
                                                  "                        dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN " & _
                                                  "                        dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN " & _
                                                  "                        dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                                                  "                         dbo.cboProductGender ON dbo.tblDefProducts.Gender = dbo.cboProductGender.Product_Gender_ID " & _
                                             "       WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail INNER JOIN " & _
                                                  "          (SELECT    tblPurchaseOrderDetail.po_detail_id, product_item_id, tblPurchaseOrderDetail.Product_Unit_Price, po_qty, supplier_id, tblPurchaseOrders.po_inv_level AS [Level], " & _
                                                         "  tblPurchaseOrderDetail.SaleTax, tblPurchaseOrderDetail.Net_Unit_Rate, tblPurchaseOrderDetail.Comments " & _
                                                        " FROM " & DB_OWNER & "tblPurchaseOrders, " & DB_OWNER & "tblPurchaseOrderDetail " & _
                                                       "   WHERE      (" & DB_OWNER & "tblPurchaseOrders.po_id = " & PO_Id & ") AND tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id) tblValues ON " & _
                                                        "  tblDetail.Product_Item_ID = tblValues.product_item_id " & _
                                                            " ORDER BY  tblDetail.Combinition "
                Else
                    str = str & "                                              dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize, " & _
                                      "                         dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code, " & _
                                      "             dbo.tblDefProductPrice.product_price " & _
                                  "        FROM          dbo.tblDefProducts LEFT JOIN " & _
                                      "                         dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN " & _
                                      "                        dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN " & _
                                      "                        dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN " & _
                                      "                        dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                                 "       WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail INNER JOIN " & _
                                      "          (SELECT    tblPurchaseOrderDetail.po_detail_id, product_item_id, tblPurchaseOrderDetail.Product_Unit_Price, po_qty, supplier_id, tblPurchaseOrders.po_inv_level AS [Level], " & _
                                             "  tblPurchaseOrderDetail.SaleTax, tblPurchaseOrderDetail.Net_Unit_Rate, tblPurchaseOrderDetail.Comments " & _
                                            " FROM " & DB_OWNER & "tblPurchaseOrders, " & DB_OWNER & "tblPurchaseOrderDetail " & _
                                           "   WHERE      (" & DB_OWNER & "tblPurchaseOrders.po_id = " & PO_Id & ") AND tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id) tblValues ON " & _
                                            "  tblDetail.Product_Item_ID = tblValues.product_item_id " & _
                                                " ORDER BY  tblDetail.Combinition "
                End If

            Else
                If group Then
                    str = str & "                                              dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize, " & _
                                                  "                         dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code, " & _
                                                  "             dbo.tblDefProductPrice.product_price,dbo.cboProductGender.field_name as Manufaturer " & _
                                              "        FROM          dbo.tblDefProducts LEFT JOIN " & _
                                                  "                         dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN " & _
                                                  "                        dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN " & _
                                                  "                        dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN " & _
                                                  "                        dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                                                  "                         dbo.cboProductGender ON dbo.tblDefProducts.Gender = dbo.cboProductGender.Product_Gender_ID " & _
                                             "       WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail INNER JOIN " & _
                                                  "          (SELECT    tblPurchaseOrderDetail.po_detail_id, product_item_id, tblPurchaseOrderDetail.Product_Unit_Price, po_qty, supplier_id, tblPurchaseOrders.po_inv_level AS [Level], " & _
                                                         "  tblPurchaseOrderDetail.SaleTax, tblPurchaseOrderDetail.Net_Unit_Rate, tblPurchaseOrderDetail.Comments " & _
                                                        " FROM " & DB_OWNER & "tblPurchaseOrders, " & DB_OWNER & "tblPurchaseOrderDetail " & _
                                                       " WHERE  " & DB_OWNER & "tblPurchaseOrders.UserType ='" & Replace(UserType, "'", "''") & "' and (" & DB_OWNER & "tblPurchaseOrders.po_id = " & PO_Id & ") and tblPurchaseOrders.Shop_ID = " & ShopID & " AND tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id and tblPurchaseOrders.shop_id = tblPurchaseOrderDetail.shop_id) tblValues ON " & _
                                                        "  tblDetail.Product_Item_ID = tblValues.product_item_id " & _
                                                            " ORDER BY  tblDetail.Combinition "
                Else
                    str = str & "                                              dbo.tblDefProducts.item_name AS ProductName, dbo.tblDefSizes.field_name AS ProductSize, " & _
                                      "                         dbo.tblDefCombinitions.field_name AS Combinition, dbo.tblDefProducts.Product_number, dbo.tblDefProducts.Other_Code, " & _
                                      "             dbo.tblDefProductPrice.product_price " & _
                                  "        FROM          dbo.tblDefProducts LEFT JOIN " & _
                                      "                         dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID LEFT JOIN " & _
                                      "                        dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id LEFT JOIN " & _
                                      "                        dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id LEFT JOIN " & _
                                      "                        dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                                 "       WHERE (dbo.tblDefProductPrice.end_date IS NULL)) tblDetail INNER JOIN " & _
                                      "          (SELECT    tblPurchaseOrderDetail.po_detail_id, product_item_id, tblPurchaseOrderDetail.Product_Unit_Price, po_qty, supplier_id, tblPurchaseOrders.po_inv_level AS [Level], " & _
                                             "  tblPurchaseOrderDetail.SaleTax, tblPurchaseOrderDetail.Net_Unit_Rate, tblPurchaseOrderDetail.Comments " & _
                                            " FROM " & DB_OWNER & "tblPurchaseOrders, " & DB_OWNER & "tblPurchaseOrderDetail " & _
                                           "   WHERE    " & DB_OWNER & "tblPurchaseOrders.UserType ='" & Replace(UserType, "'", "''") & "' and  (" & DB_OWNER & "tblPurchaseOrders.po_id = " & PO_Id & ") and tblPurchaseOrders.Shop_ID = " & ShopID & " AND tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id and tblPurchaseOrders.shop_id = tblPurchaseOrderDetail.shop_id) tblValues ON " & _
                                            "  tblDetail.Product_Item_ID = tblValues.product_item_id " & _
                                                " ORDER BY  tblDetail.Combinition "
                End If

            End If

            Dim adp As New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable
            adp.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns the quantity of a product still due on open POs (status '1') in all shops. It takes
    ''' the ordered quantity and subtracts what has been received against those POs, with a minimum
    ''' of zero. An order of 50 with 35 received gives 15, and 60 received gives 0.
    ''' </summary>
    Public Function GetInTransitQty(ByVal Product_Item_ID As Integer)
        Try
            Dim str As String
            str = "SELECT   isnull(SUM(" & DB_OWNER & "tblPurchaseOrderDetail.po_qty),0) AS OrderQty, " & DB_OWNER & "tblPurchaseOrders.po_type  FROM         " & DB_OWNER & "tblPurchaseOrders INNER JOIN  " & DB_OWNER & "tblPurchaseOrderDetail ON " & DB_OWNER & "tblPurchaseOrders.po_id = " & DB_OWNER & "tblPurchaseOrderDetail.po_id " & _
              "  WHERE     (" & DB_OWNER & "tblPurchaseOrders.status = '1') AND (" & DB_OWNER & "tblPurchaseOrderDetail.product_item_id = " & Product_Item_ID & ") " & _
              "   GROUP BY " & DB_OWNER & "tblPurchaseOrderDetail.product_item_id ," & DB_OWNER & "tblPurchaseOrders.po_type"

            Dim POQty As Double = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)

            ' The received quantity is the sum of transfer_quantity over inventory rows whose
            ' Batch_No belongs either to a supplier invoice of an open PO or to a purchase return
            ' booked against such an invoice. The UNION combines both batch lists.
            str = "  SELECT   isnull(SUM(" & DB_OWNER & "tblProductionInventory.transfer_quantity),0) AS ReceivedQty  FROM      " & DB_OWNER & "tblProductionInventory " _
                & " WHERE     (" & DB_OWNER & "tblProductionInventory.Batch_No IN ((SELECT     " & DB_OWNER & "tblSuppPurchaseReturn.return_batchno AS Batch_No  " _
                & " FROM         " & DB_OWNER & "tblSupplierInvoice INNER JOIN  " & DB_OWNER & "tblSuppPurchaseReturn ON " & DB_OWNER & "tblSupplierInvoice.invoice_id = " & DB_OWNER & "tblSuppPurchaseReturn.invoice_id  " _
                & " WHERE     (" & DB_OWNER & "tblSupplierInvoice.po_id IN  (SELECT     " & DB_OWNER & "tblPurchaseOrders.po_id  " _
                & " FROM          " & DB_OWNER & "tblPurchaseOrders  " _
                & " WHERE      (" & DB_OWNER & "tblPurchaseOrders.status = '1')))  UNION   (SELECT     " & DB_OWNER & "tblSupplierInvoice.batch_no" _
                & " FROM         " & DB_OWNER & "tblSupplierInvoice  " _
                & " WHERE     (" & DB_OWNER & "tblSupplierInvoice.po_id IN  (SELECT     " & DB_OWNER & "tblPurchaseOrders.po_id  " _
                & " FROM          " & DB_OWNER & "tblPurchaseOrders  " _
                & " WHERE      (" & DB_OWNER & "tblPurchaseOrders.status = '1'))))))) AND (" & DB_OWNER & "tblProductionInventory.Product_Item_ID = " & Product_Item_ID & ")  " _
                & "GROUP BY " & DB_OWNER & "tblProductionInventory.Product_Item_ID "

            Dim CSQty As Double = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)

            Dim InTransit As Double = POQty - CSQty
            If InTransit < 0.0 Then
                InTransit = 0.0
            End If

            Return InTransit
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Shared, so it cannot see the instance flag and reads DataLogEntery itself, falling back to
    ''' False on failure. It returns the highest po_no plus one, and 1 when none exists. With the
    ''' flag on, the number is counted per shop and UserType, so each pair has its own sequence.
    ''' </summary>
    Public Shared Function GetPONo(ByVal UserType As String, Optional ByVal ShopID As Short = 0) As Double
        Dim DatalogEntery As Boolean = False
        Try
            DatalogEntery = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception
        End Try
        Try
            Dim str As String
            If DatalogEntery = False Then
                str = "Select (isNull(max(po_no), 0) + 1) As NextPoNo from " & DB_OWNER & "tblPurchaseOrders "
            Else
                str = " Select (isNull(max(po_no), 0) + 1) As NextPoNo from " & DB_OWNER & "tblPurchaseOrders  where shop_id = " & ShopID & " and UserType ='" & Replace(UserType, "'", "''") & "'"
            End If
            ' The number is read on its own connection, outside any save transaction.
            Dim lngPONo As Double = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str)
            Return lngPONo
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets a PO's status to the given text in its own transaction and writes a SQL log entry, but
    ''' no activity entry. shopid and UserType are used only with the flag on, where their defaults
    ''' of 0 and "Shop" apply if the caller omits them.
    ''' </summary>
    Public Function ChangePOStatus(ByVal PoID As Integer, ByVal strStatus As String, Optional ByVal shopid As Integer = 0, Optional ByVal UserType As String = "Shop") As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()
        Try
            Dim str As String
            If DatalogEntery = False Then
                str = "update " & DB_OWNER & "tblPurchaseOrders " _
                  & "set status ='" & Replace(strStatus, "'", "''") & "'  where (po_id = '" & PoID & "')"
            Else
                str = "update " & DB_OWNER & "tblPurchaseOrders " _
                 & "set status ='" & Replace(strStatus, "'", "''") & "'  where (po_id = '" & PoID & "') and shop_id = " & shopid & " and UserType ='" & Replace(UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(Transaction, CommandType.Text, str)
            ' A new ActivityLog is created because there is no PO object here to carry one. Only
            ' SQLType, SQL and TableName are filled.
            Dim objActivityLog As New Model.ActivityLog
            objActivityLog.SQLType = "UPDATE"
            objActivityLog.SQL = str
            objActivityLog.TableName = "tblPurchaseOrders"
            UtilityDAL.BuildSQLLog(objActivityLog, Transaction)
            Transaction.Commit()
            Return True
        Catch ex As SqlException
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Replaces all detail rows at once, using the caller's transaction: every stored line of the
    ''' PO is deleted, then AddDetail inserts the current list again. Lines therefore get new ids,
    ''' and lines with zero quantity are inserted as well, unlike in UpdateDetail. With the flag
    ''' off, the delete matches po_id only, with no shop filter.
    ''' </summary>
    Private Sub UpdatePOMatrixDetail(ByVal objPO As Model.PurchaseOrder, ByVal trans As SqlTransaction)
        Dim str As String

        Try
            If DatalogEntery = False Then
                str = "DELETE FROM " & DB_OWNER & "tblPurchaseOrderDetail " & _
                               " WHERE po_id = " & objPO.po_id
            Else
                str = "DELETE FROM " & DB_OWNER & "tblPurchaseOrderDetail " & _
                             " WHERE po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
            objPO.ActivityLog.SQLType = "DELETE"
            objPO.ActivityLog.TableName = "tblPurchaseOrderDetail"
            objPO.ActivityLog.SQL = str
            UtilityDAL.BuildSQLLog(objPO.ActivityLog, trans)

            AddDetail(objPO, trans)

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the header and then replaces its details through UpdatePOMatrixDetail, using the
    ''' caller's transaction. The header's SQL log is written only after the detail logs, because
    ''' ActivityLog is reset to the header statement after the detail step.
    ''' </summary>
    Private Sub Update(ByVal objPO As Model.PurchaseOrder, ByVal trans As SqlTransaction)
        Dim str As String
        Try
            If DatalogEntery = False Then
                str = "UPDATE " & DB_OWNER & "tblPurchaseOrders SET " & _
                                   "   po_date= '" & Format(objPO.po_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                                   "   supplier_id= " & objPO.supplier_id & ", " & _
                                   "   status=  '" & objPO.status & "', " & _
                                   "  comments= '" & objPO.comments.Trim.Replace("'", "''") & "', " & _
                                   "   Delivery_Date= '" & Format(objPO.Delivery_Date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                                   "   Destination_address= '" & objPO.Destination_address.Trim.Replace("'", "''") & "', " & _
                                   "   po_ref_no= '" & objPO.po_ref_no.Trim.Replace("'", "''") & "', " & _
                                   "   shop_id=" & objPO.shop_id & _
                                   "   Where po_id = " & objPO.po_id
            Else
                str = "UPDATE " & DB_OWNER & "tblPurchaseOrders SET " & _
                                   "   po_date= '" & Format(objPO.po_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                                   "   supplier_id= " & objPO.supplier_id & ", " & _
                                   "   status=  '" & objPO.status & "', " & _
                                   "  comments= '" & objPO.comments.Trim.Replace("'", "''") & "', " & _
                                   "   Delivery_Date= '" & Format(objPO.Delivery_Date, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                                   "   Destination_address= '" & objPO.Destination_address.Trim.Replace("'", "''") & "', " & _
                                   "   po_ref_no= '" & objPO.po_ref_no.Trim.Replace("'", "''") & "', " & _
                                   "   shop_id=" & objPO.shop_id & _
                                   "   Where po_id = " & objPO.po_id & " and shop_id = " & objPO.shop_id & " and UserType ='" & Replace(objPO.UserType, "'", "''") & "'"
            End If

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)

            ' The detail replacement must follow the header update within the same transaction, so
            ' that a failed re-insert also undoes the header change.
            UpdatePOMatrixDetail(objPO, trans)

            objPO.ActivityLog.SQLType = "UPDATE"
            objPO.ActivityLog.TableName = "tblPurcaseOrder"
            objPO.ActivityLog.SQL = str
            UtilityDAL.BuildSQLLog(objPO.ActivityLog, trans)
            objPO.ActivityLog.FormAction = "Update"
            objPO.ActivityLog.RefType = "PO No."
            objPO.ActivityLog.LogRef = objPO.po_no
            Call UtilityDAL.BuildActivityLog(objPO.ActivityLog, trans)

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Transaction wrapper for the replace-all update path, the counterpart of the public Update,
    ''' which reconciles lines one by one. It commits only if both the header and the detail
    ''' replacement succeed.
    ''' </summary>
    Public Function UpdatePoMtrix(ByVal objPO As Model.PurchaseOrder) As Boolean
        Dim Connection As New SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlTransaction = Connection.BeginTransaction()
        Try
            Call Update(objPO, Transaction)
            Transaction.Commit()
            Return True
        Catch ex As SqlException
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try

    End Function
    ''' <summary>
    ''' Clears the temporary picture rows and temporary PO rows stored under one Pos_Code, inside
    ''' the caller's transaction, so that they can be filled again afresh.
    ''' </summary>
    Public Sub DelteTempTablePOPic(ByVal PSCode As String, ByVal trans As SqlTransaction)
        Try
            Dim str As String
            str = "DELETE FROM " & DB_OWNER & "tblTempPOPic Where Pos_Code ='" & Replace(PSCode, "'", "''") & "'"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
            str = "DELETE FROM " & DB_OWNER & "tblTempPO Where Pos_Code ='" & Replace(PSCode, "'", "''") & "'"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, str)
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills tblTempPoPic with one row per distinct product on the PO: the product number, the
    ''' thumbnail image bytes and the Pos_Code. strImagesPath is joined to Product_Thumbnail in SQL,
    ''' so it must end with a path separator; "Pics\" and "p1.jpg" give "Pics\p1.jpg".
    ''' </summary>
    Public Sub ADDTempPOPic(ByVal strImagesPath As String, ByVal POID As Integer, ByVal POSCode As String, ByVal trans As SqlTransaction, ByVal ShopID As Integer, ByVal UserType As String)

        Dim dt As DataTable

        Dim strSql As String
        If DatalogEntery = True Then
            strSql = "SELECT DISTINCT  " & DB_OWNER & "tblDefProducts.Product_number,  '" & Replace(strImagesPath, "'", "''") & "'+ " & DB_OWNER & "tblDefProducts.Product_Thumbnail as Pic " & _
" FROM         " & DB_OWNER & "tblProductItem INNER JOIN " & _
"                  " & DB_OWNER & "tblDefProducts ON " & DB_OWNER & "tblProductItem.Product_ID = " & DB_OWNER & "tblDefProducts.product_id INNER JOIN " & _
"                 " & DB_OWNER & "tblPurchaseOrderDetail ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblPurchaseOrderDetail.product_item_id " & _
" Where (" & DB_OWNER & "tblPurchaseOrderDetail.po_id = " & POID & " ) and " & DB_OWNER & "tblPurchaseOrderDetail.Shop_ID =" & ShopID & " and " & DB_OWNER & "tblPurchaseOrderDetail.UserType ='" & Replace(UserType, "'", "''") & "'"
        Else
            strSql = "SELECT DISTINCT  " & DB_OWNER & "tblDefProducts.Product_number,  '" & Replace(strImagesPath, "'", "''") & "'+ " & DB_OWNER & "tblDefProducts.Product_Thumbnail as Pic " & _
" FROM         " & DB_OWNER & "tblProductItem INNER JOIN " & _
"                  " & DB_OWNER & "tblDefProducts ON " & DB_OWNER & "tblProductItem.Product_ID = " & DB_OWNER & "tblDefProducts.product_id INNER JOIN " & _
"                 " & DB_OWNER & "tblPurchaseOrderDetail ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblPurchaseOrderDetail.product_item_id " & _
" Where (" & DB_OWNER & "tblPurchaseOrderDetail.po_id = " & POID & " ) "
        End If

        ' The product list is read through DALReports.GetDataTable, outside the caller's
        ' transaction, and the inserts then run on that transaction. An empty result inserts
        ' nothing.
        dt = (New DALReports).GetDataTable(strSql)
        If dt.Rows.Count > 0 Then
            Try
                strSql = " INSERT INTO [" & DB_OWNER & "tblTempPoPic] " & _
                        "([Product_Code] " & _
                        ",[Product_Pic] " & _
                        "   ,[Pos_Code]) " & _
                        "   VALUES( @Code  " & _
                        " , @Pic " & _
                        " , @POS )"
                ' The same three parameters are reused for every row. Only @Code, and @Pic where a
                ' file exists, change per row, while @POS stays fixed.
                Dim param(2) As SqlParameter
                param(0) = SQLHelper.CreateParameter("@Code", SqlDbType.NVarChar, Nothing)
                param(1) = SQLHelper.CreateParameter("@Pic", SqlDbType.Image, Nothing)
                param(2) = SQLHelper.CreateParameter("@POS", SqlDbType.NVarChar, POSCode)
                For Each dr As DataRow In dt.Rows
                    param(0).Value = dr("Product_Number")
                    ' OrElse stops File.Exists from being given a DBNull path. An image is read
                    ' only when the path is present and the file is on disk.
                    If Not (IsDBNull((dr("Pic"))) OrElse Not (IO.File.Exists(dr("Pic")))) Then
                        param(1).Value = Utility.Utility.ConvertImageToBinary(Image.FromFile(dr("Pic")))
                    Else
                        ' @Pic is replaced with a new empty parameter so that a product without a
                        ' picture does not inherit the previous row's image bytes.
                        param(1) = Nothing
                        param(1) = SQLHelper.CreateParameter("@Pic", SqlDbType.Image, Nothing)
                    End If
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, param)
                Next
            Catch ex As SqlException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns the summed stock of every product at one shop, one row per Product_Item_ID in
    ''' ascending order, with the quantity in Qty.
    ''' </summary>
    Public Function GetStoreInventory(ByVal ShopID As Integer) As DataTable
        Try
            Dim str As String
            str = " SELECT     isNull(SUM(quantity), 0) AS Qty,Product_Item_ID FROM  " & DB_OWNER & "tblShopProductInventory  WHERE  (shop_id = " & ShopID & ") Group by Product_Item_ID order by Product_Item_ID "

            Dim dt As New DataTable
            Dim obj As New DALReports
            dt = obj.GetDataTable(str)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the same columns as GetDetail for every product with an open price row. Every
    ''' computed figure (rate, levels, stock, in-transit and order quantity) is fixed at 0, and the
    ''' per-product tables from the following methods carry those figures keyed by product item id.
    ''' </summary>
    Public Function GetProductInformation(ByVal Group As Boolean) As DataTable
        Try
            Dim str As String

            str = "SELECT     TOP 100 PERCENT " & DB_OWNER & "tblProductItem.Product_Item_ID AS [Product Item ID], "
            If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                str = str & " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code AS [Product Code], "
            Else
                str = str & " dbo.tblDefProducts.Product_number AS [Product Code], "
            End If

            If Group = False Then
                str = str & "" _
                    & "   " & DB_OWNER & "tblDefProducts.item_name AS [Product Name], " & _
                    "                          " & DB_OWNER & "tblDefSizes.field_name AS Size, " & DB_OWNER & "tblDefCombinitions.field_name AS Color, " & _
                    " CONVERT( NUMERIC(12," & gintAmountRound & "),0) As [Unit Rate], ISNULL(" & DB_OWNER & "tblDefProducts.Sale_Tax / 100, 0) AS [Sales Tax], " & _
                    "                          CONVERT( NUMERIC(12," & gintAmountRound & "),0) As ProductNRate, " & _
                    "ISNULL(cboDiscountTypes.field_name, 'Pcs') AS [Product Unit],  CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [Inv Level], " & _
                    "                           CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [Shop Inv],  CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [PO Intransit], CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [STR Intransit],  CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [Order Qty], 0 AS [Product Type], '' AS Comments, " & _
                    "                          Case " & DB_OWNER & "tblDefProducts.Pur_Con_factor When 0 Then 1 When NULL Then 1 Else " & DB_OWNER & "tblDefProducts.Pur_Con_factor End AS [Purchase Factor], " & _
                    "ISNULL(" & DB_OWNER & "tblDefProducts.Other_Code, 0) AS [Supplier Code], " & _
                    "                          " & DB_OWNER & "tblDefProductPrice.product_price AS [Product Price]    FROM         " & DB_OWNER & "tblDefProducts LEFT OUTER JOIN " & _
                    "                         " & DB_OWNER & "cboDiscountTypes ON " & DB_OWNER & "tblDefProducts.Pur_Con_Unit = " & DB_OWNER & "cboDiscountTypes.discount_type_id INNER JOIN " & _
                    "                         " & DB_OWNER & "tblProductItem ON " & DB_OWNER & "tblDefProducts.product_id = " & DB_OWNER & "tblProductItem.Product_ID INNER JOIN " & _
                    "                         " & DB_OWNER & "tblDefSizes ON " & DB_OWNER & "tblProductItem.Size_ID = " & DB_OWNER & "tblDefSizes.size_id INNER JOIN " & _
                    "                         " & DB_OWNER & "tblDefProductPrice ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblDefProductPrice.product_item_id INNER JOIN " & _
                    "                         " & DB_OWNER & "tblDefCombinitions ON " & DB_OWNER & "tblProductItem.Combinition_id = " & DB_OWNER & "tblDefCombinitions.combinition_id   " & _
                    " Where   (" & DB_OWNER & "tblDefProductPrice.end_date IS NULL)    ORDER BY " & DB_OWNER & "tblDefProducts.Product_number, " & DB_OWNER & "tblDefCombinitions.field_code, " & DB_OWNER & "tblDefSizes.field_code"
            Else
                str = str & "" _
                    & "      " & DB_OWNER & "tblDefProducts.item_name AS [Product Name], " & DB_OWNER & "tblDefSizes.field_name AS Size, " & DB_OWNER & "tblDefCombinitions.field_name AS Color,  " & _
                    " CONVERT( NUMERIC(12," & gintAmountRound & "),0) As [Unit Rate], ISNULL(" & DB_OWNER & "tblDefProducts.Sale_Tax / 100, 0) AS [Sales Tax],  " & _
                    " CONVERT( NUMERIC(12," & gintAmountRound & "),0) As ProductNRate,  ISNULL(cboDiscountTypes.field_name, N'Pcs') AS [Product Unit], " & _
                    " CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [Inv Level], CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [Shop Inv], CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [PO Intransit], " & _
                    " CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [STR Intransit],  CONVERT( NUMERIC(12," & gintQtyRound & "),0) As [Order Qty], 0 AS [Product Type], '' AS Comments, " & _
                    " CASE " & DB_OWNER & "tblDefProducts.Pur_Con_factor WHEN 0 THEN 1 WHEN NULL THEN 1 ELSE " & DB_OWNER & "tblDefProducts.Pur_Con_factor END AS [Purchase Factor],  " & _
                    " ISNULL(" & DB_OWNER & "tblDefProducts.Other_Code, 0) AS [Supplier Code], " & DB_OWNER & "tblDefProductPrice.product_price AS [Product Price], " & DB_OWNER & "cboProductGender.field_name as Manufaturer " & _
                    " FROM         " & DB_OWNER & "tblDefProducts LEFT OUTER JOIN " & _
                    " " & DB_OWNER & "cboDiscountTypes ON " & DB_OWNER & "tblDefProducts.Pur_Con_Unit = " & DB_OWNER & "cboDiscountTypes.discount_type_id INNER JOIN  " & _
                    " " & DB_OWNER & "tblProductItem ON " & DB_OWNER & "tblDefProducts.product_id = " & DB_OWNER & "tblProductItem.Product_ID INNER JOIN " & _
                    " " & DB_OWNER & "tblDefSizes ON " & DB_OWNER & "tblProductItem.Size_ID = " & DB_OWNER & "tblDefSizes.size_id INNER JOIN  " & _
                    " " & DB_OWNER & "tblDefProductPrice ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblDefProductPrice.product_item_id INNER JOIN   " & _
                    " " & DB_OWNER & "tblDefCombinitions ON " & DB_OWNER & "tblProductItem.Combinition_id = " & DB_OWNER & "tblDefCombinitions.combinition_id LEFT OUTER JOIN  " & _
                    " " & DB_OWNER & "cboProductGender ON " & DB_OWNER & "tblDefProducts.Gender = " & DB_OWNER & "cboProductGender.Product_Gender_ID " & _
                    " WHERE     (" & DB_OWNER & "tblDefProductPrice.end_date IS NULL) " & _
                    " ORDER BY " & DB_OWNER & "tblDefProducts.Product_number, " & DB_OWNER & "tblDefCombinitions.field_code, " & DB_OWNER & "tblDefSizes.field_code "
            End If

            Dim dt As New DataTable
            dt = (New DALReports).GetDataTable(str)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns, for each product item, the quantity on transfers that are dispatched but still
    ''' awaiting receipt, across all shops.
    ''' </summary>
    Public Function GetSTRIntQTY() As DataTable
        Try
            Dim str As String
            str = " SELECT     IsNUll(SUM(" & DB_OWNER & "tblStrItems.dispatch_quantity), 0) AS Qty," & _
                  "tblStrItems.product_item_id FROM         " & DB_OWNER & "tblStrs INNER JOIN " & _
                  "  " & DB_OWNER & "tblStrItems ON " & DB_OWNER & "tblStrs.str_id = " & DB_OWNER & "tblStrItems.str_id " & _
                  " WHERE     (" & DB_OWNER & "tblStrs.dispatch_status = 'Dispatched') AND (" & DB_OWNER & "tblStrs.receive_status = 'Awaited') Group by tblStrItems.product_item_id "

            Return (New DALReports).GetDataTable(str)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns each product's summed target level at one shop. strLevelType is used as the column
    ''' name inside SUM, just as in GetDetail.
    ''' </summary>
    Public Function GetInventoryLevel(ByVal strLevelType As String, ByVal Shopid As Integer) As DataTable
        Try
            Dim str As String =
             " SELECT     isNull(SUM(" & strLevelType & "), 0) AS inv_leve,product_item_id " _
                    & " FROM " & DB_OWNER & "tblDefProductInvLevelNBlock " _
                    & " WHERE  (shop_id = " & Shopid & ") Group by product_item_id "

            Return (New DALReports).GetDataTable(str)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the quantity sold per product item in the given shops between the two dates, using
    ''' the same whole-day bounds as GetDetail. WhereString comes first in the WHERE clause, so it
    ''' must be a complete condition. Only active products (status 1) that have a tblDefProductPrice
    ''' row are counted, and the sum column has no name, so callers read it by position.
    ''' </summary>
    Public Function GetSaleQty(ByVal WhereString As String, ByVal Shopids As String, ByVal fromdate As Date, ByVal todate As Date) As DataTable
        Try
            Dim str As String
            str = " SELECT      Sum(" & DB_OWNER & "tblSalesLineItems.qty)," & DB_OWNER & "tblDefProductPrice.product_item_id " & _
                  " FROM         " & DB_OWNER & "tblSalesLineItems INNER JOIN " & _
                  " " & DB_OWNER & "tblSales ON " & DB_OWNER & "tblSalesLineItems.shop_id = " & DB_OWNER & "tblSales.shop_id AND " & DB_OWNER & "tblSalesLineItems.sale_id = " & DB_OWNER & "tblSales.sale_id INNER JOIN " & _
                  " " & DB_OWNER & "tblDefProducts INNER JOIN  " & _
                  " " & DB_OWNER & "tblProductItem ON " & DB_OWNER & "tblDefProducts.product_id = " & DB_OWNER & "tblProductItem.Product_ID INNER JOIN " & _
                  " " & DB_OWNER & "tblDefProductPrice ON " & DB_OWNER & "tblProductItem.Product_Item_ID = " & DB_OWNER & "tblDefProductPrice.product_item_id ON  " & _
                  " " & DB_OWNER & "tblSalesLineItems.Product_Item_ID = " & DB_OWNER & "tblProductItem.Product_Item_ID  " & _
                  " WHERE " & WhereString & " and (" & DB_OWNER & "tblDefProducts.status = 1)  And " & DB_OWNER & "tblSales.shop_id in (" & Shopids & ")" & _
                  " and sale_date >= '" & Format(fromdate.Date, "yyyyMMdd") & "' and sale_date < '" & _
                          Format(todate.Date.AddDays(1), "yyyyMMdd") & "' " & _
                  " Group by " & DB_OWNER & "tblDefProductPrice.product_item_id "


            Return (New DALReports).GetDataTable(str)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GetWeightedProductPrice(ByVal ShopId As Integer) As DataTable
        Try
            Dim str As String
            ' Picks one cost rate per product item in three steps. First the Gross_Unit_Price from
            ' the item's latest purchase invoice at the shop, by highest invoice_id. Otherwise the
            ' unit price from the item's PO line on its latest po_date at the shop. Otherwise the
            ' average cost, multiplied by the purchase factor when that factor is set. The RIGHT
            ' OUTER JOIN keeps every product item, even one that has never been purchased.
            str = " select distinct " & DB_OWNER & "tblProductItem.product_item_id, " & _
                        "  case when (Cost is not null and Cost <> 0.0) then Cost when (Cost is null or  Cost  = 0.0) and (POD.Product_Unit_Price is not null) then POD.Product_Unit_Price  " & _
                                        "when (Cost is null or  Cost  = 0.0 and POD.Product_Unit_Price is null)  then  " & _
                                        "case when(Pur_Con_factor is null or Pur_Con_Factor = 0 ) then (isnull(" & DB_OWNER & "tblproductitem.avg_cost_price,0)) else  " & _
                                        "(isNull(" & DB_OWNER & "tblProductItem.Avg_Cost_Price, 0) * Pur_Con_Factor) end   End  CostRate " & _
                                        " from ( " & _
                                        " 	select * from( " & _
                                        " 		SELECT max(convert(datetime , left(dbo." & DB_OWNER & "tblSupplierInvoice.invoice_date , 11))) GRNDate,  " & _
                                        " 		dbo." & DB_OWNER & "tblProductionInventory.Product_Item_ID,   " & _
                                        " 		Isnull(dbo." & DB_OWNER & "tblProductionInventory.Gross_Unit_Price,0) as Cost " & _
                                        " 		FROM         dbo." & DB_OWNER & "tblSupplierInvoice INNER JOIN  " & _
                                        "                     dbo." & DB_OWNER & "tblProductionInventory ON dbo." & DB_OWNER & "tblSupplierInvoice.shop_id = dbo." & DB_OWNER & "tblProductionInventory.shop_id AND   " & _
                                        "     dbo." & DB_OWNER & "tblSupplierInvoice.batch_no = dbo." & DB_OWNER & "tblProductionInventory.Batch_No    " & _
                                        "    inner Join " & _
                                        " 	((SELECT max(dbo." & DB_OWNER & "tblSupplierInvoice.invoice_id) InvID,   dbo." & DB_OWNER & "tblProductionInventory.Product_Item_ID " & _
                                        " 	FROM         dbo." & DB_OWNER & "tblSupplierInvoice INNER JOIN  " & _
                                        "                 dbo." & DB_OWNER & "tblProductionInventory ON dbo." & DB_OWNER & "tblSupplierInvoice.shop_id = dbo." & DB_OWNER & "tblProductionInventory.shop_id AND   " & _
                                        "     dbo." & DB_OWNER & "tblSupplierInvoice.batch_no = dbo." & DB_OWNER & "tblProductionInventory.Batch_No " & _
                                        " 	Where " & DB_OWNER & "tblSupplierInvoice.shop_id = " & ShopId & " and  " & _
                                        " 	" & DB_OWNER & "tblProductionInventory.batch_type = 'Purchase' " & _
                                        " 	GROUP BY dbo." & DB_OWNER & "tblProductionInventory.Product_Item_ID) " & _
                                        " 	) LatestInv  " & _
                                        " 	on LatestInv.product_item_id = dbo." & DB_OWNER & "tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo." & DB_OWNER & "tblSupplierInvoice.invoice_id " & _
                                        " Where " & DB_OWNER & "tblSupplierInvoice.shop_id = " & ShopId & " and   " & _
                                        " " & DB_OWNER & "tblProductionInventory.batch_type <> 'Return' " & _
                                        " GROUP BY dbo." & DB_OWNER & "tblSupplierInvoice.invoice_id,dbo." & DB_OWNER & "tblProductionInventory.Product_Item_ID,   " & _
                                        "     dbo." & DB_OWNER & "tblProductionInventory.Gross_Unit_Price) as CostQuery ) as CalculatedCostPrice " & _
                                        " Right OUTER JOIN " & DB_OWNER & "tblproductItem on CalculatedCostPrice.product_item_id=" & DB_OWNER & "tblProductItem.product_item_id  " & _
                                        "left outer join (select Ps.Product_item_id, Product_Unit_Price from " & DB_OWNER & "tblpurchaseorderdetail PD " & _
                                        " inner join " & DB_OWNER & "tblpurchaseorders on " & DB_OWNER & "tblpurchaseorders.PO_ID = PD.PO_ID and " & DB_OWNER & "tblpurchaseorders.shop_id=pd.shop_id  " _
                                        + " inner Join " & _
                                        " (select product_item_id, max(po.po_date) DD, PO.Shop_id from " & DB_OWNER & "tblpurchaseorders po inner join " & DB_OWNER & "tblpurchaseorderdetail pod on po.po_id= pod.po_id  " _
                                        + " and po.shop_id  = pod.shop_id   where PO.Shop_id = " & ShopId & " group by product_item_id,PO.Shop_id " _
                                        + " ) Ps on PD.product_item_id = ps.product_item_id  " & _
                                        " and " & DB_OWNER & "tblpurchaseorders.po_date = ps.dd and " & DB_OWNER & "tblpurchaseorders.shop_id=ps.shop_id " & _
                                        " where " & DB_OWNER & "tblpurchaseorders.shop_id = " & ShopId & ") POD on " & DB_OWNER & "tblproductItem.product_item_id = POD.product_item_id " & _
                                        " inner Join " & DB_OWNER & "tbldefproducts on " & DB_OWNER & "tbldefproducts.Product_ID = " & DB_OWNER & "tblProductItem.Product_ID "

            Return (New DALReports).GetDataTable(str)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns, per product item, the quantity on the shop's open POs minus the quantity received
    ''' against them, matched through the same invoice and return batches that GetInTransitQty uses.
    ''' Unlike GetInTransitQty, the result is not held at zero, and the inner join keeps only items
    ''' that have at least one receipt row.
    ''' </summary>
    Public Function GetPOInterQty(ByVal Shopid As Integer) As DataTable
        Try
            Dim str As String
            str = " Select a.OrderQty - b.ReceivedQty as IntrQty,a.Product_Item_ID  From    " & _
                  "(SELECT   isnull(SUM(tblPurchaseOrderDetail.po_qty),0) AS OrderQty , tblPurchaseOrderDetail.Product_Item_ID  " & _
                  "  FROM         " & DB_OWNER & "tblPurchaseOrders INNER JOIN  " & _
                  "" & DB_OWNER & "tblPurchaseOrderDetail ON " & DB_OWNER & "tblPurchaseOrders.po_id = " & DB_OWNER & "tblPurchaseOrderDetail.po_id  " & _
                  "  WHERE     (" & DB_OWNER & "tblPurchaseOrders.status = '1') And " & DB_OWNER & "tblPurchaseOrders.Shop_id = " & Shopid & " " & _
                  "   Group by " & DB_OWNER & "tblPurchaseOrderDetail.Product_Item_ID )  a Inner join ( " & _
                  "   SELECT   isnull(SUM(tblProductionInventory.transfer_quantity),0) AS ReceivedQty,tblProductionInventory.Product_Item_ID  FROM " & DB_OWNER & "tblProductionInventory  " & _
                  "  WHERE     (" & DB_OWNER & "tblProductionInventory.Batch_No IN ((SELECT     tblSuppPurchaseReturn.return_batchno AS Batch_No  " & _
                  "  FROM         " & DB_OWNER & "tblSupplierInvoice INNER JOIN  " & _
                  "" & DB_OWNER & "tblSuppPurchaseReturn ON " & DB_OWNER & "tblSupplierInvoice.invoice_id = " & DB_OWNER & "tblSuppPurchaseReturn.invoice_id  " & _
                  "  WHERE     (" & DB_OWNER & "tblSupplierInvoice.po_id IN  " & _
                  "(SELECT     tblPurchaseOrders.po_id  " & _
                  " FROM          " & DB_OWNER & "tblPurchaseOrders  " & _
                  "  WHERE      (" & DB_OWNER & "tblPurchaseOrders.status = '1') And " & DB_OWNER & "tblPurchaseOrders.Shop_id = " & Shopid & " )) " & _
                  " UNION   (SELECT     tblSupplierInvoice.batch_no" & _
                  " FROM         " & DB_OWNER & "tblSupplierInvoice  " & _
                  "  WHERE     (" & DB_OWNER & "tblSupplierInvoice.po_id IN  " & _
                  "(SELECT     tblPurchaseOrders.po_id  " & _
                  " FROM          " & DB_OWNER & "tblPurchaseOrders  " & _
                  "  WHERE      (" & DB_OWNER & "tblPurchaseOrders.status = '1') And  " & DB_OWNER & "tblPurchaseOrders.Shop_id = " & Shopid & " ))))))     " & _
                  "  Group by " & DB_OWNER & "tblProductionInventory.Product_Item_ID  ) b on a.Product_Item_ID = b.Product_Item_ID "

            Return (New DALReports).GetDataTable(str)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
