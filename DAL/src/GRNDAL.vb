Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Utility
Imports Model
Imports System.Windows.Forms
Imports InventorySMS

Partial Public Class GRNDAL

    Private objIntegration As IntegrationDAL

    Private m_Voucher_id1 As Long
    Private m_Voucher_id2 As Long
    ''' <summary>
    ''' Chooses how Add gets the new invoice_id: False lets the database assign it (SCOPE_IDENTITY),
    ''' True computes it with GetMaxID and inserts it explicitly. It stays False unless the
    ''' DataLogEntery setting converts to True.
    ''' </summary>
    Private DatalogEntery As Boolean = False
    Public Sub New()
        Try
            ' If the setting is missing or is not a boolean text, the conversion exception is
            ' swallowed and the field keeps False.
            DatalogEntery = Convert.ToBoolean(Utility.GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Every failing check throws an exception whose message is meant for the user, so the function
    ''' never returns False; callers must catch. objSI is ByRef so that BeforeLastPhyAuditDate, set
    ''' just before the physical-inventory failure, reaches the caller.
    ''' </summary>
    Public Function IsValidateForSave(ByRef objSI As SupplierInvoice) As Boolean
        Try
            If CommonDAL.SuppOpening(objSI.supplier_id) = False Then
                Throw New Exception("First define supplier opening balance ")
            End If
            ' Only the date parts are compared, so an invoice dated on the same day as the
            ' supplier's last closing is refused as well.
            If CommonDAL.LastClosingSupplier(objSI.supplier_id) >= objSI.invoice_date.Date Then
                Throw New Exception("Invoice date can't be less than or equal to supplier last closing date")
            End If

            If CommonDAL.DuplicateInvNo(objSI.invoice_id, objSI.invoice_no, objSI.supplier_id) Then
                Throw New Exception("Invoice No. can not be duplicated against supplier")
            End If
            Try
                Dim objCommonDAL As New CommonDAL
                ' checkTransactionAllowedOrNot reports a refusal by throwing, and the inner Catch
                ' passes that exception on unchanged.
                objCommonDAL.checkTransactionAllowedOrNot(objSI.shop_id, objSI.pos_code, objSI.invoice_date)
                objCommonDAL = Nothing
            Catch ex As Exception
                Throw ex
            End Try


            ' BeforeLastPhyAuditDate lets the caller tell this failure apart from the others,
            ' whose messages are all that distinguishes them.
            Dim dtLastPhysicalDate As Date = CommonDAL.LastPhysicalDate(objSI.shop_id)
            If dtLastPhysicalDate.Date >= objSI.invoice_date.Date Then
                objSI.BeforeLastPhyAuditDate = True
                Throw New Exception("Purchase date is less than or equal to the last Physical Inventory implemented." & vbNewLine & "Therefore Purchase Can't be Saved/Updated.")
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' An edit must pass for two dates: the one GetGRNInvoiceDateTime returns and the one in objSI
    ''' on entry. That blocks moving an invoice into, or out of, a period closed by a physical
    ''' inventory.
    ''' </summary>
    Public Function isValidateForUpdate(ByVal objSI As Model.SupplierInvoice) As Boolean
        Try
            Try
                If CommonDAL.DuplicateInvNo(objSI.invoice_id, objSI.invoice_no, objSI.supplier_id) Then
                    Throw New Exception("Invoice No. can not be duplicated against supplier")
                End If
                Dim invoicedateFromControl As DateTime = objSI.invoice_date
                ' invoice_date is temporarily replaced here and put back further down, before the
                ' second transaction check.
                objSI.invoice_date = GetGRNInvoiceDateTime(objSI)
                Dim dtLastPhysicalDate As Date = CommonDAL.LastPhysicalDate(objSI.shop_id)
                ' Or evaluates both comparisons, and either date on or before the last physical
                ' inventory date fails the edit.
                If dtLastPhysicalDate.Date >= objSI.invoice_date.Date Or dtLastPhysicalDate.Date >= invoicedateFromControl.Date Then
                    objSI.BeforeLastPhyAuditDate = True
                    Throw New Exception("Purchase date is less than or equal to the last Physical Inventory implemented." & vbNewLine & "Therefore Purchase Can't be Saved/Updated.")
                End If
                Dim objCommonDAL As New CommonDAL
                Dim strpos As String = ""
                ' For cash invoices the POS code is looked up with GetPos_ID by invoice and shop;
                ' for other payment modes the code already in objSI is used.
                If objSI.payment_mode = "Cash" Then
                    strpos = objCommonDAL.GetPos_ID(objSI.invoice_id, objSI.shop_id)
                Else
                    strpos = objSI.pos_code
                End If
                ' The transaction-allowed check runs once per date: first the date from
                ' GetGRNInvoiceDateTime, then, after restoring it, the date the caller supplied.
                objCommonDAL.checkTransactionAllowedOrNot(objSI.shop_id, strpos, objSI.invoice_date)
                objSI.invoice_date = invoicedateFromControl
                objCommonDAL.checkTransactionAllowedOrNot(objSI.shop_id, strpos, objSI.invoice_date)
                objCommonDAL = Nothing
            Catch ex As Exception
                Throw ex
            End Try
            Return True
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Unlike IsValidateForSave, the closing check here compares the full date-time values rather
    ''' than only their .Date parts.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objSI As Model.SupplierInvoice) As Boolean
        Try
            If CommonDAL.LastClosingSupplier(objSI.supplier_id) >= objSI.invoice_date Then
                Throw New Exception("Last closing date can't be greater than invoice date")
            End If

            ' An invoice whose batch has a purchase return recorded against it cannot be deleted.
            If CommonDAL.ReturnExist(objSI.supplier_id, objSI.batch_no) Then
                Throw New Exception("Invoice can not be Deleted because Return is made against invoice")
            End If
            Try
                ' invoice_date is overwritten here and not restored, so after this call objSI
                ' carries the value returned by GetGRNInvoiceDateTime.
                objSI.invoice_date = GetGRNInvoiceDateTime(objSI)
                Dim dtLastPhysicalDate As Date = CommonDAL.LastPhysicalDate(objSI.shop_id)
                If dtLastPhysicalDate.Date >= objSI.invoice_date.Date Then
                    objSI.BeforeLastPhyAuditDate = True
                    Throw New Exception("Purchase date is less than or equal to the last Physical Inventory implemented." & vbNewLine & "Therefore Purchase Can't be Saved/Updated.")
                End If
                Dim objCommonDAL As New CommonDAL
                Dim strpos As String = ""
                If objSI.payment_mode = "Cash" Then
                    strpos = objCommonDAL.GetPos_ID(objSI.invoice_id, objSI.shop_id)
                Else
                    strpos = objSI.pos_code
                End If
                objCommonDAL.checkTransactionAllowedOrNot(objSI.shop_id, strpos, objSI.invoice_date)
                objCommonDAL = Nothing
            Catch ex As Exception
                Throw ex
            End Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction, then runs the transactional overload. It commits
    ''' only if every step returns without throwing; any exception rolls everything back and is
    ''' rethrown. The connection is closed in every case.
    ''' </summary>
    Public Function Add(ByVal objSI As Model.SupplierInvoice) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Add(objSI, trans)
            trans.Commit()
            Return True
        Catch sqlExp As SqlException
            trans.Rollback()
            Throw sqlExp
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Every step uses the caller's transaction, so a throw anywhere undoes the header, ledger,
    ''' details, accounts, PO status and GL entry together once the caller rolls back. batch_no must
    ''' be set before the header insert, which stores it. invoice_id must be set before the ledger
    ''' and detail steps, which use it.
    ''' </summary>
    Public Function Add(ByVal objSI As Model.SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        Dim blnFlag As Boolean = False
        Try
            ' The next purchase batch number is fetched inside the same transaction as the insert
            ' that uses it.
            objSI.batch_no = CommonDAL.GetNextBatchNo(objSI.shop_id, Utility.EnumTransactionType.Purchase, trans)
            Dim sqlText As String
            ' Both branches leave objSI.invoice_id set. The identity branch reads it back with
            ' SCOPE_IDENTITY in the same batch; the data-log branch asks GetMaxID per shop and
            ' writes it explicitly.
            If DatalogEntery = False Then
                ' Text values have their single quotes doubled and GRN_Comment is written as N''
                ' Unicode text. Dates use the 12-hour "yyyy/MM/dd hh:mm:ss tt" form, invoice_date
                ' is stored in both invoice_date and transaction_time, and IsAssembly is written
                ' as 0 or 1.
                sqlText = "insert into tblSupplierInvoice (invoice_no, invoice_date, shop_id,  supplier_id, invoice_amount, payment_mode , due_date, bill_no, bill_date, batch_no, adjustment_amount,po_id,sales_tax,GRN_Comment,transaction_time, LoadingExp, FreightExp, OtherExp, IsAssembly) " & _
                                          " values ('" & objSI.invoice_no.Trim.Replace("'", "''") & "','" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "','" & objSI.shop_id & "','" & objSI.supplier_id & "'," & objSI.invoice_amount & ",'" & objSI.payment_mode.Trim.Replace("'", "''") & "','" & Format(objSI.due_date, "yyyy/MM/dd hh:mm:ss tt") & "','" & objSI.bill_no.Trim.Replace("'", "''") & "','" & Format(objSI.bill_date, "yyyy/MM/dd hh:mm:ss tt") & "','" & objSI.batch_no & "','" & objSI.adjustment_amount & "'," & objSI.po_id & "," & objSI.sales_tax & ",N'" & objSI.GRN_Comment.Trim.Replace("'", "''") & "' ,'" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & objSI.LoadingExp & ", " & objSI.FreightExp & ", " & objSI.OtherExp & ", " & Convert.ToByte(objSI.IsAssembly) & ") Select SCOPE_IDENTITY()"
                objSI.invoice_id = CInt(SQLHelper.ExecuteScaler(trans, CommandType.Text, sqlText, Nothing))
            Else
                objSI.invoice_id = New DALReports().GetMaxID("tblSupplierInvoice", "invoice_id", objSI.shop_id, trans)
                sqlText = "insert into tblSupplierInvoice (invoice_id, invoice_no, invoice_date, shop_id,  supplier_id, invoice_amount, payment_mode , due_date, bill_no, bill_date, batch_no, adjustment_amount,po_id,sales_tax,GRN_Comment,transaction_time, LoadingExp, FreightExp, OtherExp, IsAssembly) " & _
                                         " values (" & objSI.invoice_id & " ,   '" & objSI.invoice_no.Trim.Replace("'", "''") & "','" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "','" & objSI.shop_id & "','" & objSI.supplier_id & "'," & objSI.invoice_amount & ",'" & objSI.payment_mode.Trim.Replace("'", "''") & "','" & Format(objSI.due_date, "yyyy/MM/dd hh:mm:ss tt") & "','" & objSI.bill_no.Trim.Replace("'", "''") & "','" & Format(objSI.bill_date, "yyyy/MM/dd hh:mm:ss tt") & "','" & objSI.batch_no & "','" & objSI.adjustment_amount & "'," & objSI.po_id & "," & objSI.sales_tax & ",N'" & objSI.GRN_Comment.Trim.Replace("'", "''") & "' ,'" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "', " & objSI.LoadingExp & ", " & objSI.FreightExp & ", " & objSI.OtherExp & ", " & Convert.ToByte(objSI.IsAssembly) & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, sqlText, Nothing, 0)
            End If

            '' Activity Log
            objSI.ActivityLog.SQLType = "INSERT"
            ' The activity log gets the exact insert text, and UtilityDAL.BuildSQLLog writes it
            ' inside the same transaction, so the log row is kept or rolled back together with the
            ' invoice.
            objSI.ActivityLog.TableName = "tblSupplierInvoice"
            objSI.ActivityLog.SQL = sqlText
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            ' Save Supplier ledger
            Dim objSuppLedger As New SupplierLedger
            ' The ledger entry takes total_amount rather than invoice_amount, and uses batch_type
            ' as its transaction type.
            objSuppLedger = FillModelSupplierLedger(objSI)

            Dim objCommonDAL As New CommonDAL
            ' Only invoices whose payment_mode equals the enum name "Credit" are posted to the
            ' supplier ledger and to the vendor accounts below.
            If objSI.payment_mode = Utility.EnumSaleTransactionType.Credit.ToString Then
                objCommonDAL.SaveSupplierLedger(objSuppLedger, trans)
            End If

            ' Save Invoice Detail
            AddDetail(objSI, trans)

            If objSI.payment_mode = Utility.EnumSaleTransactionType.Credit.ToString Then

                Dim Vendor_Account_id As Double
                ' The highest supp_account_id for this batch_type is read within the transaction
                ' and handed to SaveVendorAccounts. A False result from SaveVendorAccounts is
                ' turned into an exception so the whole invoice is rolled back.
                sqlText = "select max(supp_account_id)as ID from tblSupplierAccounts where transaction_type = '" & objSI.batch_type.Replace("'", "''") & "'"
                Vendor_Account_id = CDbl(SQLHelper.ExecuteScaler(trans, CommandType.Text, sqlText, Nothing))
                If Not SaveVendorAccounts(objSI, trans, CInt(Vendor_Account_id)) Then
                    Throw New Exception("Transaction Failed")
                End If
            End If
            ' Assembly cost prices are refreshed only when Enable_AutoupdatAssembly_CostPrice is
            ' "True", AllowGRNPosting is "False" or empty, and AllowUpdateAvgCostPrice is "True".
            ' The settings are compared as exact text.
            If Utility.GetSystemConfigurationValue("Enable_AutoupdatAssembly_CostPrice") = "True" AndAlso (Utility.GetSystemConfigurationValue("AllowGRNPosting") = "False" Or Utility.GetSystemConfigurationValue("AllowGRNPosting") = "") AndAlso Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                Dim dt As DataTable = Make_DataTable_FromList(objSI.lstProInventory)
                AutoUpdate_AssemblyCost(dt, trans, False)
            End If

            ' A po_id of 0 means the invoice is not tied to a purchase order, so no PO status is
            ' recalculated.
            If objSI.po_id <> 0 Then
                proChangePOStatus(objSI, trans, "Save")
            End If
            Try
                ' blnFlag is True only when AssemblySupplierID holds non-blank text. Any exception
                ' while reading it counts as not set.
                If (Utility.GetSystemConfigurationValue("AssemblySupplierID") Is Nothing = False) AndAlso Not (Utility.GetSystemConfigurationValue("AssemblySupplierID").Trim() = "") Then
                    blnFlag = True
                Else
                    blnFlag = False
                End If
            Catch ex As Exception
                blnFlag = False
            End Try
            ' A GL entry is made only when the decrypted integrated_with_gl value is "1". If an
            ' assembly supplier is configured, invoices from that supplier are skipped, while all
            ' other suppliers still get the entry.
            If blnFlag Then
                If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    If Utility.GetSystemConfigurationValue("AssemblySupplierID") <> objSI.supplier_id Then
                        If Not funNewGLEntry(objSI, trans) Then
                            Throw New Exception("Transaction Failed")
                        End If
                    End If
                End If
            Else
                If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    If Not funNewGLEntry(objSI, trans) Then
                        Throw New Exception("Transaction Failed")
                    End If
                End If
            End If
            ' The closing activity-log record is keyed by the batch number assigned at the start
            ' of this method.
            objSI.ActivityLog.FormAction = "Save"
            objSI.ActivityLog.LogRef = objSI.batch_no
            objSI.ActivityLog.RefType = "Batch No."
            UtilityDAL.BuildActivityLog(objSI.ActivityLog, trans)

            Return True
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a single Int32 column of product item ids, one row per list entry, keeping duplicates
    ''' in list order. An empty list yields a table with the column and no rows.
    ''' </summary>
    Private Function Make_DataTable_FromList(ByVal lst As List(Of ProductionInventory)) As DataTable
        Dim dtColl As New DataTable
        Dim dc As DataColumn
        dc = New DataColumn("Product_Item_ID", GetType(System.Int32))
        dtColl.Columns.Add(dc)

        For Each inv As ProductionInventory In lst
            Dim dr As DataRow
            dr = dtColl.NewRow
            dr(0) = inv.Product_Item_ID
            dtColl.Rows.Add(dr)
        Next
        Return dtColl
    End Function
    ''' <summary>
    ''' Copies supplier, shop, amount, id, type and date from the invoice into a new ledger model
    ''' with a fresh ActivityLog. It must run after invoice_id is assigned, since TransactionID
    ''' comes from it.
    ''' </summary>
    Private Function FillModelSupplierLedger(ByVal objSI As Model.SupplierInvoice) As Model.SupplierLedger
        Dim objSuppLedger As New SupplierLedger
        Try
            objSuppLedger.Supplier = New Supplier
            objSuppLedger.Supplier.SupplierID = objSI.supplier_id
            objSuppLedger.Shop = New Shop
            objSuppLedger.Shop.ShopID = objSI.shop_id
            objSuppLedger.Amount = objSI.total_amount
            objSuppLedger.TransactionID = objSI.invoice_id
            objSuppLedger.TransactionType = objSI.batch_type
            objSuppLedger.TransactionDate = objSI.invoice_date
            objSuppLedger.ActivityLog = New ActivityLog
            Return objSuppLedger
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets the purchase order status to "1" if any product is still short of its ordered quantity
    ''' and to "2" when everything is received. For a Mode other than "Save", ObjSI.po_id is first
    ''' treated as a PO number and replaced by the matching PO_ID; if no row matches, it is left
    ''' unchanged.
    ''' </summary>
    Public Sub proChangePOStatus(ByVal ObjSI As Model.SupplierInvoice, ByVal trans As SqlTransaction, Optional ByVal Mode As String = "Save") 'PO Modification
        Try
            Dim dblPOQty As Double
            ' Declared As String, so the numeric 0 becomes "0", the marker for "no shortfall found
            ' yet".
            Dim PostatusComplete As String = 0
            Dim dblQty As Double
            Dim strSQL As String
            If Mode <> "Save" Then
                strSQL = "Select PO_ID from tblPurchaseOrders where PO_No = " & ObjSI.po_id
                Dim DALobj As New DALReports
                Dim drPOId As DataRow = DALobj.ReturnDataRow(strSQL, trans)
                If Not drPOId Is Nothing Then
                    ObjSI.po_id = CInt(drPOId(0))
                End If
            End If

            For Each oPIN As ProductionInventory In ObjSI.lstProInventory
                ' Received quantity for this product sums Purchase_qty over production-inventory
                ' rows whose batch is either an invoice on this PO or a purchase-return batch
                ' raised against such an invoice.
                strSQL = " SELECT     SUM(tblProductionInventory.Purchase_qty) AS ReceviedQty   FROM         tblProductionInventory  WHERE   product_item_id = " & oPIN.Product_Item_ID & "  AND  (tblProductionInventory.Batch_no IN ((  SELECT     tblSuppPurchaseReturn.return_batchno AS Batch_No   FROM         tblSupplierInvoice  INNER JOIN  tblSuppPurchaseReturn ON tblSupplierInvoice.invoice_id = tblSuppPurchaseReturn.invoice_id  WHERE     (tblSupplierInvoice.po_id = " & ObjSI.po_id & ")UNION (SELECT     tblSupplierInvoice.batch_no  FROM         tblSupplierInvoice WHERE     (tblSupplierInvoice.po_id = " & ObjSI.po_id & ")))))"
                dblQty = CDbl(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
                strSQL = " SELECT  Sum(po_qty) From tblPurchaseOrderDetail WHERE product_item_id = " & oPIN.Product_Item_ID & "  AND (po_id = " & ObjSI.po_id & ")"
                dblPOQty = CDbl(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
                ' The first product of this invoice found short marks the order "1" and stops this
                ' loop.
                If dblPOQty > dblQty Then
                    PostatusComplete = "1"
                    Exit For
                End If
            Next

            ' A second pass covers every detail line of the PO, including products absent from
            ' this invoice, using GetPOOrderQty and GetPOReceivedQty with the line's shop.
            strSQL = "Select po_id, Shop_id, Product_Item_Id From tblPurchaseOrderDetail where po_id = " & ObjSI.po_id

            Dim oReport As New DALReports
            Dim dt As DataTable = oReport.GetDataTable(strSQL, Nothing, CommandType.Text)

            Dim dQty, dRecQty As Double

            For Each dr As DataRow In dt.Rows
                dQty = GetPOOrderQty(dr.Item("Product_Item_ID").ToString(), ObjSI.po_id, trans)
                dRecQty = GetPOReceivedQty(dr.Item("Product_Item_ID").ToString(), ObjSI.po_id, dr.Item("Shop_id").ToString(), trans)
                ' A shortfall on any line sets "1". There is no early exit here, but later lines
                ' cannot reset the value.
                If dQty > dRecQty Then
                    PostatusComplete = "1"
                End If
            Next

            ' If no shortfall was found the order becomes "2". Example: one line ordered 10 with
            ' 10 received gives "2"; if it had 6 received, it gives "1".
            If PostatusComplete = 0 Then PostatusComplete = "2"

            ' The status update is written and logged inside the caller's transaction.
            strSQL = "update tblPurchaseOrders set status ='" & PostatusComplete & "'  where (po_id = '" & ObjSI.po_id & "')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            ObjSI.ActivityLog.SQLType = "UPDATE"
            ObjSI.ActivityLog.TableName = "tblPurchaseOrders"
            ObjSI.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(ObjSI.ActivityLog, trans)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
