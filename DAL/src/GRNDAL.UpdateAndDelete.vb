Imports System.Data.SqlClient
Imports Model
Imports Utility
Imports System.Windows.Forms
Partial Public Class GRNDAL

#Region "Update Functions"

    ''' <summary>
    ''' Runs the whole invoice edit on one connection and transaction that it opens itself. The
    ''' steps are: the header UPDATE, the supplier ledger, the detail lines, the account
    ''' transactions, the vendor account entry, the PO status, the GL entry, the assembly cost, and
    ''' finally the activity log. Every helper receives the same transaction. Any exception rolls
    ''' all of it back and is rethrown, and True is returned only after the commit.
    ''' </summary>
    Public Function Update(ByVal objSI As SupplierInvoice, Optional ByVal strPreviousMode As String = "") As Boolean

        Dim sqlconn As New SqlConnection(SQLHelper.CON_STR)
        ' The connection is opened and the transaction begun before the Try, so an exception from
        ' Open or BeginTransaction goes straight to the caller without reaching the rollback or
        ' the Finally.
        sqlconn.Open()
        Dim trans As SqlTransaction
        trans = sqlconn.BeginTransaction

        Try


            Dim strSQL As String
            ' Text values are embedded by doubling single quotes. Dates use the yyyy/MM/dd
            ' hh:mm:ss tt pattern, a 12-hour clock with AM/PM. Numeric fields are concatenated
            ' unquoted. transaction_time is taken from invoice_date, and GRN_Comment gets an N
            ' prefix so it is sent as Unicode. The row is matched on both invoice_id and shop_id.
            strSQL = " update tblSupplierInvoice set invoice_no ='" & objSI.invoice_no.Trim.Replace("'", "''") & "', invoice_date  = '" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "', invoice_amount = " & objSI.invoice_amount & " , due_date = '" & Format(objSI.due_date, "yyyy/MM/dd hh:mm:ss tt") & "', bill_no = '" & objSI.bill_no.Trim().Replace("'", "''") & "', bill_date = '" & Format(objSI.bill_date, "yyyy/MM/dd hh:mm:ss tt") & "', batch_no = '" & SqlStringLiteralBody(objSI.batch_no) & "', adjustment_amount ='" & SqlStringLiteralBody(objSI.adjustment_amount) & "',sales_tax =" & objSI.sales_tax & " ,   GRN_Comment=   N'" + objSI.GRN_Comment.Trim.Replace("'", "''") & "',transaction_time='" & Format(objSI.invoice_date, "yyyy/MM/dd hh:mm:ss tt") & "' , LoadingExp = " & objSI.LoadingExp & " , FreightExp =  " & objSI.FreightExp & " , OtherExp = " & objSI.OtherExp & " , payment_mode = '" & SqlStringLiteralBody(objSI.payment_mode.Trim) & "' where (invoice_id = '" & SqlStringLiteralBody(objSI.invoice_id) & "') and (shop_id =  '" & SqlStringLiteralBody(objSI.shop_id) & "')"

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            ' The same ActivityLog object is overwritten before each logged statement. Passing
            ' trans to BuildSQLLog keeps the log row inside the transaction, so it is rolled back
            ' with the data.
            objSI.ActivityLog.SQLType = "Update"
            objSI.ActivityLog.TableName = "tblSupplierInvoice"
            objSI.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            Dim DRSuppAccount As DataRow
            Dim objDALReports As New DALReports
            ' This finds any supplier account row already posted for this invoice as a purchase.
            ' The Nothing checks below treat Nothing as having no earlier entry.
            strSQL = "select * from tblSupplierAccounts where transaction_id = '" & objSI.invoice_id & "' and transaction_type = '" & EnumTransactionType.Purchase.ToString & "'"
            DRSuppAccount = objDALReports.ReturnDataRow(strSQL, trans)


            Dim modCLedger As Model.SupplierLedger
            modCLedger = New Model.SupplierLedger()
            ' The object created on the line above is replaced by the one FillModelSupplierLedger
            ' returns.
            modCLedger = FillModelSupplierLedger(objSI)

            ' For Credit, the ledger is updated when an account row already exists and saved as
            ' new otherwise. For Cash, any existing ledger entry is deleted. For any other payment
            ' mode, the ledger is left untouched.
            If objSI.payment_mode = EnumSaleTransactionType.Credit.ToString() Then
                If Not DRSuppAccount Is Nothing Then
                    Dim objMCommon As New CommonDAL()
                    objMCommon.UpdateSupplierLedger(modCLedger, trans)
                Else
                    Dim objMCommon As New CommonDAL()
                    objMCommon.SaveSupplierLedger(modCLedger, trans)
                End If
            ElseIf objSI.payment_mode = EnumSaleTransactionType.Cash.ToString Then
                If DRSuppAccount IsNot Nothing Then
                    Dim objCommon As New CommonDAL()
                    objCommon.DeleteSupplierLedger(objSI.invoice_id, EnumTransactionType.Purchase.ToString, modCLedger.Shop.ShopID, trans)
                End If
            End If

            ' The detail lines are updated inside the same transaction before the account entries
            ' are rebuilt.
            UpdateDetail(objSI, trans)
            Dim DVCashSaleAccounts As DataView
            ' The account-type table comes from the application-wide hashtable, filtered to the
            ' 'Vendor Purchase' code. Item(0) in the next statement needs at least one such row;
            ' without one, the exception rolls the edit back.
            DVCashSaleAccounts = Utility.GetFilterDataFromDataTable(Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.EnumAccountType.ToString), "[Account Code] = 'Vendor Purchase'", "")

            '*** Update Account Transaction
            strSQL = " Delete From tblAccountTransactions Where Shop_ID = " & objSI.shop_id & " And account_id = " & DVCashSaleAccounts.Item(0).Item("Account ID") & " AND Transaction_Entity = 'Vendor Purchase' AND Pos_Code = '" & SqlStringLiteralBody(objSI.pos_code) & "' AND Entity_id = " & objSI.Supp_Account_id & ""
            ' This removes this invoice's earlier Vendor Purchase account transactions for the
            ' shop, POS code and supplier account before new ones are written.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQL = strSQL
            objSI.ActivityLog.SQLType = "DELETE"
            objSI.ActivityLog.TableName = "tblAccountTransactions"
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            If objSI.payment_mode = EnumSaleTransactionType.Credit.ToString() Then

                ' The highest supp_account_id for this batch type is passed to SaveVendorAccounts.
                ' A False result is turned into an exception so that everything rolls back.
                strSQL = "select max(supp_account_id)as ID from tblSupplierAccounts where transaction_type = '" & SqlStringLiteralBody(objSI.batch_type) & "'"
                Dim tblSupplierAccountMaxID As Double = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
                If (SaveVendorAccounts(objSI, trans, CInt(tblSupplierAccountMaxID))) = False Then Throw New Exception("Transaction Failed")
            End If

            '**** Removing Amount From Vendor Account
            Dim obj As New CustomerANDVendorAccounts()

            Dim tblVendorAccountMaxID As New Integer
            tblVendorAccountMaxID = 0
            If objSI.payment_mode = EnumSaleTransactionType.Credit.ToString Then
                Dim objDALReports1 As New DALReports
                ' The account row is read again after SaveVendorAccounts, and on the same
                ' transaction, so any row written just above is visible here.
                strSQL = "select * from tblSupplierAccounts where transaction_id = '" & objSI.invoice_id & "' and transaction_type = '" & EnumTransactionType.Purchase.ToString & "'"
                DRSuppAccount = objDALReports1.ReturnDataRow(strSQL, trans)
                tblVendorAccountMaxID = IIf(IsDBNull(DRSuppAccount("supp_account_id")), 0, DRSuppAccount("supp_account_id"))

                obj.EntityTransactionID = tblVendorAccountMaxID
                obj.Shop = New Model.Shop()
                obj.Shop.ShopID = objSI.shop_id
                ' The total is negated, so an invoice total of 500 is posted as -500.
                obj.NetTotal = objSI.total_amount * -1
                obj.TransactionDate = objSI.invoice_date
                obj.TransactionComments = "Payment made from vendor for purchase"
                obj.Action = EnumAction.Edit
                obj.TransactionEntity = "Vendor Purchase"
                obj.ActivityLog = objSI.ActivityLog
                obj.User = objSI.User

                ' The entry is saved as an Edit when the account row exists and as a Delete
                ' otherwise.
                If Not DRSuppAccount Is Nothing Then
                    Dim objMCommon As New CommonDAL()
                    objMCommon.SaveCustomerAndVendorAccounts(obj, trans, False)
                Else
                    obj.Action = EnumAction.Delete
                    Dim objMCommon As New CommonDAL()
                    objMCommon.SaveCustomerAndVendorAccounts(obj, trans, False)
                End If

            Else
                ' For non-Credit modes, the vendor entry keyed by Supp_Account_id is always sent
                ' with the Delete action.
                obj.EntityTransactionID = objSI.Supp_Account_id
                obj.Shop = New Model.Shop()
                obj.Shop.ShopID = objSI.shop_id
                obj.NetTotal = objSI.total_amount * -1
                obj.TransactionDate = objSI.invoice_date
                obj.TransactionComments = "Payment made to vendor."
                obj.Action = EnumAction.Delete
                obj.TransactionEntity = "Vendor Purchase"
                obj.ActivityLog = objSI.ActivityLog
                obj.User = objSI.User
                Dim objMCommon As New CommonDAL()
                objMCommon.SaveCustomerAndVendorAccounts(obj, trans, False)
            End If

            ''Change PO Status
            If objSI.po_id <> 0 Then
                proChangePOStatus(objSI, trans, "Update")
            End If

            ' updating the Account transactions 
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                If Not funUpdateGLEntry(objSI, trans, strPreviousMode) Then
                    Throw New Exception("Transaction Failed")
                End If
            End If

            Dim dtAssembly As DataTable

            ' Assembly cost is recalculated only when all three conditions hold: auto-update is
            ' "True", AllowGRNPosting is "False" or empty, and AllowUpdateAvgCostPrice is "True".
            ' VB's Or does not short-circuit, so the AllowGRNPosting setting is read twice.
            If Utility.GetSystemConfigurationValue("Enable_AutoupdatAssembly_CostPrice") = "True" Then
                If Utility.GetSystemConfigurationValue("AllowGRNPosting") = "False" Or Utility.GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                    If Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                        dtAssembly = Make_DataTable_FromList(objSI.lstProInventory)
                        AutoUpdate_AssemblyCost(dtAssembly, trans, False)
                    End If
                End If
            End If
            ' The activity log is written last, so it records only an edit whose other steps all
            ' succeeded before the commit.
            objSI.ActivityLog.FormAction = "UPDATE"
            objSI.ActivityLog.LogRef = objSI.batch_no
            objSI.ActivityLog.RefType = "Batch No."
            UtilityDAL.BuildActivityLog(objSI.ActivityLog, trans)
            trans.Commit()

            Return True
        Catch ex As SqlException
            ' Rollback undoes every statement issued on trans, including the SQL log rows, and the
            ' exception then goes to the caller.
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            ' Close runs after both the commit path and the rollback path.
            sqlconn.Close()
        End Try
    End Function


#End Region


#Region "Delete Functions"

    ''' <summary>
    ''' Removes an invoice inside one owned transaction, in this order: the GL entry, the shop
    ''' account, the supplier ledger, the detail lines with their inventory reversal, the PO status,
    ''' the invoice header, the account transactions, the activity log and the assembly cost. An
    ''' exception at any step rolls everything back and is rethrown.
    ''' </summary>
    Public Function Deleted(ByVal objSI As SupplierInvoice) As Boolean
        Dim sqlconn As New SqlConnection(SQLHelper.CON_STR)
        sqlconn.Open()
        Dim trans As SqlTransaction
        trans = sqlconn.BeginTransaction
        Try


            ' updating the Account transactions 
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                ' When GL integration is on, the GL entry is removed first. A False result aborts
                ' the delete before any other table is touched.
                If funDelGLEntry(trans, objSI.invoice_id, objSI.shop_id) = False Then Throw New Exception("Transaction Failed")
            End If

            Dim strSQL As String
            MaintainShopAcc(objSI, trans, "Delete")

            Dim objclsLedger As New CommonDAL
            ' The supplier ledger for this invoice's purchase is removed whatever the payment
            ' mode.
            objclsLedger.DeleteSupplierLedger(objSI.invoice_id, EnumTransactionType.Purchase.ToString, objSI.shop_id, trans)
            '****00000 Supplier Account Update End000000****
            DeleteDetail(objSI, trans)

            'Change PO Detail
            If objSI.po_id <> 0 Then
                proChangePOStatus(objSI, trans, "Delete")
            End If
            strSQL = "Delete from tblSupplierInvoice where (invoice_id = '" & SqlStringLiteralBody(objSI.invoice_id) & "') and (shop_id= '" & SqlStringLiteralBody(objSI.shop_id) & "')"
            ' The header row is deleted after its detail rows. The PO status is changed before
            ' this delete, while the invoice row still exists.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQLType = "DELETE"
            objSI.ActivityLog.TableName = "tblSupplierInvoice"
            objSI.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            'Deleting Account Transaction
            strSQL = " Delete From tblAccountTransactions Where Shop_ID = " & objSI.shop_id & " AND Transaction_Entity = 'Vendor Purchase' AND Pos_Code = '" & SqlStringLiteralBody(objSI.pos_code) & "' AND Entity_id = " & objSI.Supp_Account_id & ""
            ' Unlike the delete in Update, this one has no account_id filter. It removes every
            ' Vendor Purchase entry for the shop, POS code and supplier account.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQLType = "DELETE"
            objSI.ActivityLog.TableName = "tblAccountTransactions"
            objSI.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            objSI.ActivityLog.FormAction = "Delete"
            objSI.ActivityLog.LogRef = objSI.batch_no
            objSI.ActivityLog.RefType = "Batch No."
            UtilityDAL.BuildActivityLog(objSI.ActivityLog, trans)

            ' For Auto Update Assembly in Maintain Inventory Batch Avg Cost Price
            Dim dtAssembly As DataTable
            ' This uses the in-memory lstProInventory, so the assembly cost can still be
            ' recomputed after the inventory rows are gone from the database.
            If Utility.GetSystemConfigurationValue("Enable_AutoupdatAssembly_CostPrice") = "True" Then
                If Utility.GetSystemConfigurationValue("AllowGRNPosting") = "False" Or Utility.GetSystemConfigurationValue("AllowGRNPosting") = "" Then
                    If Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                        dtAssembly = Make_DataTable_FromList(objSI.lstProInventory)
                        AutoUpdate_AssemblyCost(dtAssembly, trans, False)
                    End If
                End If
            End If

            ' Nothing is visible to other connections until this commit.
            trans.commit()
            Return True
        Catch ex As SqlException
            trans.rollback()
            Throw ex
        Catch ex As Exception
            trans.rollback()
            Throw ex
        Finally
            sqlconn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reverses each line's stock through SaveShopProductionInventory with "Delete", then removes
    ''' all of the batch's inventory rows in one statement. A progress bar sized to the line count
    ''' is shown throughout and disposed on both the success and the failure path. A False result
    ''' from the inventory call throws, which makes the caller roll back.
    ''' </summary>
    Public Function DeleteDetail(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        Dim frmProgress As frmProgressBar_Dynamic = Nothing
        Try

            frmProgress = Utility.ShowProgressBar_Dynamic("frmGRN", objSI.lstProInventory.Count, "Deleting GRN")
            For Each proInv As ProductionInventory In objSI.lstProInventory

                ' The loop runs on the UI thread, so DoEvents lets the progress bar repaint. The
                ' bar's maximum is the line count, so one step per line never overflows it.
                Application.DoEvents()
                Application.DoEvents()
                frmProgress.PB.Value += 1
                ' The old quantities have to be read before the DELETE below removes the rows they
                ' come from.
                SetOldValues(proInv, trans)
                If CommonDAL.SaveShopProductionInventory(proInv, trans, objSI.BeforeLastPhyAuditDate, "Delete", Nothing) = False Then
                    Throw New Exception("Can't Update Shop Inventory, Transaction Failed")
                End If
            Next

            Dim strSQL As String
            ' All lines are matched by batch_no, shop_id and batch_type together, so other batch
            ' types that share the number are kept.
            strSQL = "Delete from tblProductionInventory  where  (batch_no = '" & SqlStringLiteralBody(objSI.batch_no) & "') and (shop_id = '" & SqlStringLiteralBody(objSI.shop_id) & "') and (batch_type = '" & SqlStringLiteralBody(objSI.batch_type) & "')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQLType = "Delete"
            objSI.ActivityLog.TableName = "tblProductionInventory"
            objSI.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            ' The bar is disposed on success here and in the Catch on failure, so it never stays
            ' open.
            frmProgress.Dispose()
            Application.DoEvents()
            Application.DoEvents()
        Catch ex As Exception
            If frmProgress IsNot Nothing Then frmProgress.Dispose()
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Reads the stored transfer_quantity and product_ref_no for one line, with NULL read as 0.
    ''' They are copied into the ByRef item's Old_ fields. When no row matches, Rows(0) throws and
    ''' the Catch discards the exception, leaving the Old_ fields as they were.
    ''' </summary>
    Public Function SetOldValues(ByRef proInv As ProductionInventory, Optional ByVal trans As SqlTransaction = Nothing)
        Try
            '000000000000000 Modifying product inventory 00000000000000000 
            Dim strSQL As String
            ' The line is identified by batch, item, shop and batch type.
            strSQL = "Select isnull(transfer_quantity, 0)transfer_quantity, isnull(product_ref_no, 0)product_ref_no from tblProductionInventory   where  (batch_no = '" & SqlStringLiteralBody(proInv.Batch_No) & "') and (product_item_id = '" & SqlStringLiteralBody(proInv.Product_Item_ID) & "') and (shop_id = '" & SqlStringLiteralBody(proInv.shop_id) & "')  and (batch_type = '" & SqlStringLiteralBody(proInv.batch_type) & "') "


            Dim DTOldReturnDetail As New DataTable
            Dim objDALReports As New DALReports
            DTOldReturnDetail = objDALReports.GetDataTable(strSQL, trans, CommandType.Text)
            proInv.Old_transfer_quantity = DTOldReturnDetail.Rows(0).Item("transfer_quantity")
            proInv.Old_product_ref_no = DTOldReturnDetail.Rows(0).Item("product_ref_no")
            '000000000 End Modifying product inventory 0000000000000000
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Turns any value into text for a single-quoted SQL literal. Convert.ToString turns Nothing
    ''' into an empty string, and each quote is doubled, so O'Brien becomes O''Brien.
    ''' </summary>
    Private Shared Function SqlStringLiteralBody(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

#End Region


    ''' <summary>
    ''' Lists invoices with their supplier name. The inner join drops invoices without a matching
    ''' supplier. The left joins add the summed purchase quantity per shop and batch, the
    ''' purchase-type supplier account and the PO number; each is NULL when absent. strCondition is
    ''' appended raw after the last join, so it must be a complete clause such as " WHERE
    ''' tblSupplierInvoice.shop_id = 1".
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Try
            Dim strSQL As String
            strSQL = " SELECT     tblSupplierInvoice.invoice_id, tblSupplierInvoice.invoice_no AS [Invoice No], tblSupplierInvoice.invoice_date AS [Invoice Date], A.Qty AS [Qty], " _
                     & "            tblSupplierInvoice.shop_id, tblSupplierInvoice.supplier_id, tblSupplierInvoice.invoice_amount AS [Amount], tblSupplierInvoice.payment_mode, " _
                     & "            tblSupplierInvoice.due_date, tblSupplierInvoice.bill_no AS [Bill No], tblSupplierInvoice.bill_date AS [Bill Date], tblSupplierInvoice.batch_no AS [Batch No], " _
                     & "            tblSupplierInvoice.adjustment_amount, tblSupplierAccounts.supp_account_id, tblSupplierInvoice.po_id AS [PO ID], tblSupplierInvoice.sales_tax, " _
                     & "            tblSupplierInvoice.GRN_Comment, tblPurchaseOrders.po_no AS [PO], tblSupplierAccounts.transaction_type " _
                     & "            , tblSupplierInvoice.LoadingExp, tblSupplierInvoice.FreightExp, tblSupplierInvoice.OtherExp, IsAssembly, tblDefSuppliers.field_name AS SupplierName " _
                     & " FROM       tblSupplierInvoice " _
                     & "            INNER JOIN tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id " _
                     & "            Left OUTER JOIN " _
                     & "            (SELECT     shop_id, Batch_No, SUM(transfer_quantity) AS Qty " _
                     & "            From tblProductionInventory where batch_Type  = 'Purchase'       GROUP BY shop_id, Batch_No) A ON A.shop_id = tblSupplierInvoice.shop_id AND A.Batch_No = tblSupplierInvoice.batch_no LEFT OUTER JOIN " _
                     & "            tblSupplierAccounts ON tblSupplierInvoice.invoice_id = tblSupplierAccounts.transaction_id AND " _
                     & "            tblSupplierInvoice.shop_id = tblSupplierAccounts.shop_id AND tblSupplierAccounts.transaction_type = '" & Utility.EnumTransactionType.Purchase.ToString & "' LEFT OUTER JOIN " _
                     & "            tblPurchaseOrders ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id  " & strCondition & ""
            ' Fill opens and closes the connection itself.
            Dim dad As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            dad.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            Dim dad As SqlDataAdapter
            dad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 when there is no PO. Otherwise it counts the detail lines of that PO for the shop
    ''' and supplier, with status 1. A count of this kind fits GetDetail, which loops No_Of_Sku
    ''' times.
    ''' </summary>
    Public Function GetNoOfSKUs(ByVal shop_id As Integer, ByVal supplier_id As Integer, Optional ByVal PO_ID As Integer = 0) As Integer
        Try
            Dim ItemCount As Integer = 1
            If PO_ID = 0 Then
                Return ItemCount
            Else
                Dim strSQL As String
                strSQL = "SELECT count(product_item_id) FROM tblPurchaseOrderDetail Inner Join tblPurchaseOrders On tblPurchaseOrderDetail.po_id = tblPurchaseOrders.po_id Where tblPurchaseOrders.po_id = " & PO_ID & " and tblPurchaseOrders.shop_id = " & shop_id & " and Supplier_id = " & supplier_id & " and status = 1"
                ' ExecuteScaler's result is narrowed to Integer here.
                ItemCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

                Return ItemCount
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up the Line_Item_ID of the product that owns the given item. The parameter is reused
    ''' to hold and return the result.
    ''' </summary>
    Public Function GetLineItem(ByVal trans As SqlTransaction, ByVal ProdItemID As Integer) As Integer
        Dim ItemCount As Integer = 1
        Try
            Dim strsql As String
            strsql = "SELECT Line_Item_ID  FROM tblDefPRODUCTS where  PRODUCT_ID=  (select PRODUCT_ID from tblproductitem where product_item_Id=" & ProdItemID & ") "
            ' The subquery resolves the item to its product, so this needs the item to exist.
            ProdItemID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strsql, Nothing)
            Return ProdItemID
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds one row per SKU for a GRN, taken from GetResultRow with the "GRN" mode. With a PO,
    ''' the i-th PO detail row supplies each item id, so No_Of_Sku must not exceed that row count.
    ''' Without a PO, the given Product_Item_ID is used for each pass. Only rows whose Balance Qty
    ''' is above zero are kept. If No_Of_Sku is 0, a table without columns is returned.
    ''' </summary>
    Public Function GetDetail(ByVal Product_Item_ID As Integer, ByVal dtDate As DateTime, ByVal No_Of_Sku As Integer, ByVal shop_id As Integer, Optional ByVal PO_ID As Integer = 0, Optional ByVal strCondition As String = "") As DataTable
        Dim dtDetail As New DataTable
        Dim dt As New DataTable
        Dim dtReturn As New DataTable
        Try
            Dim strSQL As String
            Dim i As Integer
            Dim dad As SqlDataAdapter
            ' This reads only po_id. With PO_ID 0 it normally finds nothing and is not indexed.
            strSQL = "SELECT product_item_id FROM tblPurchaseOrderDetail Where po_id = " & PO_ID & ""
            dad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dad.Fill(dtDetail)
            For i = 0 To No_Of_Sku - 1
                If PO_ID <> 0 Then
                    Product_Item_ID = dtDetail.Rows(i).Item("product_item_id")
                End If
                dtReturn = GetResultRow(Product_Item_ID, dtDate, PO_ID, shop_id, "GRN")
                If dtReturn.Rows.Count = 0 Then
                    ' The schema is cloned from an empty result, so the caller still gets the
                    ' columns when no SKU has stock.
                    If dt.Columns.Count = 0 Then dt = dtReturn.Clone
                    Continue For
                End If

                ' The schema is recloned while dt has no rows. This is harmless because nothing is
                ' lost.
                If dt.Rows.Count = 0 Then
                    dt = dtReturn.Clone
                End If
                ' The text is compared as a number, so "3" keeps the row and "0" drops it.
                If dtReturn.Rows(0).Item("Balance Qty").ToString > 0 Then
                    ' A row cannot belong to two tables, so its values are copied into a new row
                    ' of dt.
                    Dim drRow As DataRow = dt.NewRow
                    drRow.ItemArray = dtReturn.Rows(0).ItemArray
                    dt.Rows.Add(drRow)
                End If

            Next
            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

End Class
