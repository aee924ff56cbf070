' Builds the filters for a partial copy of the database and hands them to the data layer that
' creates the copy. The create handler turns the chosen shops, the ticked transaction kinds and
' the date pickers into two shared dictionaries. ShopList, DateRange and AddTransactions fill
' them: one maps a table name to a SQL condition on its rows, the other maps each @ parameter
' named in those conditions to its value. Conditions are joined as text, while every value the
' user enters travels as a parameter. The shared checkbox handler keeps each section's pickers
' enabled only while its checkbox is ticked. Loading the form locks out the GL option unless the
' system configuration marks GL integration.
Imports System.Security.Permissions
Imports Janus.Windows.GridEX
Imports Utility
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class frmPartialSchema
    Inherits System.Windows.Forms.Form

    Private Sub frmPartialSchema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The shop list is configured and shown first so the user can pick shops; a failure
            ' here or in the configuration read below is only reported, and the form stays open.
            lstShops.ConfigureControl()
            lstShops.Visible = True
            'GL option is only available when integrated with GL
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), Utility.Utility.SymmetricEncryption.mconEncryptionKey) <> "1" Then
                ' Unticking raises the shared CheckedChanged handler when the box was ticked,
                ' which disables grpGL too; disabling the box afterwards stops the user ticking it
                ' again.
                chkGL.Checked = False
                chkGL.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Check Boxes With Group Boxes Should be enabled or disabled."
    ''' <summary>
    ''' One handler serves every section checkbox: it finds the sender by Name and sets the matching
    ''' group's Enabled to the box's Checked state, so a section's pickers are usable only while it
    ''' is ticked.
    ''' </summary>
    Private Sub chkSales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSales.CheckedChanged, chkPurchase.CheckedChanged, chkPurchaseReturn.CheckedChanged, chkPurchaseOrders.CheckedChanged, chkPhysicalAudit.CheckedChanged, chkCustomerOrder.CheckedChanged, chkCustomerClaims.CheckedChanged, chkStr.CheckedChanged, chkDiscount.CheckedChanged, chkShopClosing.CheckedChanged, chkSQLLog.CheckedChanged, chkGL.CheckedChanged, chkGLSQLLog.CheckedChanged, chkAccountingTransaction.CheckedChanged, chkAdvanceOrder.CheckedChanged, chkDispatchOrder.CheckedChanged, chkWarehouseTransfer.CheckedChanged, chkShopStockAudit.CheckedChanged
        Try
            Dim chk As CheckBox
            chk = CType(sender, CheckBox)
            Select Case chk.Name
                Case chkSales.Name
                    grpSales.Enabled = chkSales.Checked
                Case chkPurchase.Name
                    grpPurchase.Enabled = chkPurchase.Checked
                Case chkPurchaseReturn.Name
                    grpPurchaseReturn.Enabled = chkPurchaseReturn.Checked
                Case chkPurchaseOrders.Name
                    grpPurchaseOrder.Enabled = chkPurchaseOrders.Checked
                Case chkPhysicalAudit.Name
                    grpAudit.Enabled = chkPhysicalAudit.Checked
                Case chkCustomerClaims.Name
                    grpCustomerClaims.Enabled = chkCustomerClaims.Checked
                Case chkCustomerOrder.Name
                    grpCustomerOrder.Enabled = chkCustomerOrder.Checked
                Case chkDiscount.Name
                    grpDiscount.Enabled = chkDiscount.Checked
                Case chkStr.Name
                    grpStr.Enabled = chkStr.Checked
                Case chkSQLLog.Name
                    grpSQLLog.Enabled = chkSQLLog.Checked
                Case chkShopClosing.Name
                    grpShopClosing.Enabled = chkShopClosing.Checked
                Case chkGL.Name
                    grpGL.Enabled = chkGL.Checked
                Case chkGLSQLLog.Name
                    ' The GL SQL log section has no group box of its own, so its two date pickers
                    ' are toggled directly.
                    dtpGLLogDateTo.Enabled = chkGLSQLLog.Checked
                    dtpGLLogFrom.Enabled = chkGLSQLLog.Checked
                Case chkAccountingTransaction.Name
                    grpAccountingTransaction.Enabled = chkAccountingTransaction.Checked
                Case chkAdvanceOrder.Name
                    grpAdvanceOrder.Enabled = chkAdvanceOrder.Checked
                Case chkDispatchOrder.Name
                    grpDispatchOrder.Enabled = chkDispatchOrder.Checked
                Case chkWarehouseTransfer.Name
                    grpWarehouseTransfer.Enabled = chkWarehouseTransfer.Checked
                Case chkShopStockAudit.Name
                    grpShopStockAudit.Enabled = chkShopStockAudit.Checked

            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Makes the schema snapshot: a new database named after this one and the time (for example
    ''' Zenbevel_Snapshot_20250301153000) with every table, function, view and procedure of this
    ''' database. Products are those created in the creation date range. Each ticked transaction
    ''' keeps the selected shops' transactions of its date range with their lines (the SQL log its
    ''' latest transactions); an unticked one comes empty. Every other table is copied whole. A date
    ''' box left unticked leaves that end of its range open.
    ''' </summary>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Try
            ' Every shop condition below is an IN list of the selected IDs, so at least one shop
            ' must be chosen before anything is built.
            If lstShops.SelectedIDs.Trim = "" Then
                ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                Exit Sub
            End If
            ' Val gives 0 for empty text, so an empty or zero count fails here; for example "" or
            ' "0" is rejected while "250" passes.
            If chkSQLLog.Checked AndAlso Val(txtSQLLog.Text) <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                txtSQLLog.Focus()
                Exit Sub
            End If

            ' colFilters maps a table name to the condition its rows must meet, with
            ' case-insensitive keys so a later assignment to the same table replaces the earlier
            ' one; colValues holds the value of each @ parameter named in those conditions.
            Dim colFilters As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim colValues As New Dictionary(Of String, Object)
            Dim strShops As String = ShopList(colValues)

            ' With neither product date ticked, DateRange returns "" and no entries are added for
            ' the product tables.
            Dim strProducts As String = DateRange("Creation_Date", dtpProductFrom, dtpProductTo, "@Product", colValues)
            If strProducts <> "" Then
                colFilters("tblDefProducts") = strProducts
                For Each strTable As String In New String() {"tblProductItem", "tblDefProductPrice", "tblDefProductCombinitions"}
                    ' The product child tables keep only rows whose product_id belongs to a
                    ' product kept above, reusing the same @Product parameters.
                    colFilters(strTable) = "product_id IN (SELECT product_id FROM tblDefProducts WHERE " & strProducts & ")"
                Next
            End If

            ' Each call adds the header table's condition and, for each line table, an EXISTS
            ' match on the listed key columns; an unticked kind gets "1 = 0" for all its tables.
            AddTransactions(colFilters, colValues, chkSales.Checked, dtpSalesFrom, dtpSalesTo, "@Sale", "tblSales", "sale_date", "shop_id IN " & strShops, "sale_id,shop_id", "tblSalesLineItems")
            AddTransactions(colFilters, colValues, chkPurchase.Checked, dtpPurchaseFrom, dtpPurchaseTo, "@Purchase", "tblSupplierInvoice", "invoice_date", "shop_id IN " & strShops, "")
            AddTransactions(colFilters, colValues, chkPurchaseReturn.Checked, dtpPurchaseReturnFrom, dtpPurchaseReturnTo, "@PurchaseReturn", "tblSuppPurchaseReturn", "return_date", "shop_id IN " & strShops, "")
            ' GRN and return lines go with the GRNs and returns kept (same shop and batch).
            colFilters("tblProductionInventory") = "EXISTS (SELECT 1 FROM tblSupplierInvoice WHERE tblSupplierInvoice.shop_id = tblProductionInventory.shop_id AND tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No AND (" & colFilters("tblSupplierInvoice") & "))" & _
                                                  " OR EXISTS (SELECT 1 FROM tblSuppPurchaseReturn WHERE tblSuppPurchaseReturn.shop_id = tblProductionInventory.shop_id AND tblSuppPurchaseReturn.return_batchno = tblProductionInventory.Batch_No AND (" & colFilters("tblSuppPurchaseReturn") & "))"
            AddTransactions(colFilters, colValues, chkPurchaseOrders.Checked, dtpPurchaseOrderFrom, dtpPurchaseOrderTo, "@PurchaseOrder", "tblPurchaseOrders", "po_date", "shop_id IN " & strShops, "po_id,shop_id", "tblPurchaseOrderDetail")
            AddTransactions(colFilters, colValues, chkPhysicalAudit.Checked, dtpAuditFrom, dtpAuditTo, "@Audit", "tblPhysicalInventoryChecks", "check_date", "shop_id IN " & strShops, "pcheck_id,shop_id", "tblPhysicalInventoryItems")
            AddTransactions(colFilters, colValues, chkCustomerOrder.Checked, dtpCustomerOrderFrom, dtpCustomerOrderTo, "@CustomerOrder", "tblShopOrderAlteration", "order_date", "shop_id IN " & strShops, "order_altration_id,shop_id", "tblShopOrderDetail")
            AddTransactions(colFilters, colValues, chkCustomerClaims.Checked, dtpClaimFrom, dtpClaimTo, "@Claim", "tblExchangeRequests", "issue_date", "shop_id IN " & strShops, "erf_id,shop_id", "tblExchangeRequestItems")
            ' Transfers keep rows whose dispatching or receiving shop is selected, matched to
            ' their item and chain rows by str_id alone.
            AddTransactions(colFilters, colValues, chkStr.Checked, dtpStrFrom, dtpStrTo, "@Str", "tblStrs", "issue_date", "(dispatch_shop_id IN " & strShops & " OR receive_shop_id IN " & strShops & ")", "str_id", "tblStrItems", "tblStrChain")
            ' Discounts have no shop condition, so when ticked with neither date box ticked the
            ' condition becomes "1 = 1" and every discount is kept.
            AddTransactions(colFilters, colValues, chkDiscount.Checked, dtpDiscountFrom, dtpDiscountTo, "@Discount", "tblDefDiscounts", "discount_start_date", "", "discount_id", "tblDefDiscountProducts", "tblDefDiscountShops")
            ' Shop closing fills two tables from the same pickers and prefix; the second call
            ' rewrites @ShopClosingFrom and @ShopClosingTo with the same values.
            AddTransactions(colFilters, colValues, chkShopClosing.Checked, dtpShopClosingFrom, dtpShopClosingTo, "@ShopClosing", "tblShopDailyReport", "SDR_Date", "Shop_ID IN " & strShops, "")
            AddTransactions(colFilters, colValues, chkShopClosing.Checked, dtpShopClosingFrom, dtpShopClosingTo, "@ShopClosing", "tblPosOpeningBalance", "Dated", "shop_id IN " & strShops, "")
            AddTransactions(colFilters, colValues, chkGL.Checked, dtpVoucherDateFrom, dtpVoucherDateTo, "@Voucher", "tblGlVoucher", "voucher_date", "shop_id IN " & strShops, "voucher_id,shop_id", "tblGlVoucherDetail")
            AddTransactions(colFilters, colValues, chkAccountingTransaction.Checked, dtpAccountingFrom, dtpAccountingTo, "@Accounting", "tblAccountTransactions", "transaction_date", "shop_id IN " & strShops, "")
            AddTransactions(colFilters, colValues, chkAdvanceOrder.Checked, dtpAdvanceOrderFrom, dtpAdvanceOrderTo, "@AdvanceOrder", "tblAdvanceOrder", "order_date", "shop_id IN " & strShops, "order_id,shop_id", "tblAdvanceOrderDetail")
            AddTransactions(colFilters, colValues, chkDispatchOrder.Checked, dtpDispatchFrom, dtpDispatchTo, "@Dispatch", "tblDispatchOrder", "dispatch_date", "shop_id IN " & strShops, "dispatch_id,shop_id", "tblDispatchOrderDetail")
            AddTransactions(colFilters, colValues, chkWarehouseTransfer.Checked, dtpWarehouseFrom, dtpWarehouseTo, "@Warehouse", "tblWarehouseTransfer", "warehouse_transfer_date", "shop_id IN " & strShops, "warehouse_transfer_id,shop_id", "tblWarehouseTransferDetail")
            AddTransactions(colFilters, colValues, chkShopStockAudit.Checked, dtpShopAuditFrom, dtpShopAuditTo, "@ShopAudit", "tblShopStockAudit", "shop_stock_audit_date", "shop_id IN " & strShops, "shop_stock_audit_id,shop_id", "tblShopStockAuditDetail")
            If chkSQLLog.Checked Then
                colValues("@SQLLogCount") = CInt(Val(txtSQLLog.Text))
                ' Keeps the newest rows by pk_id; for example, a count of 500 keeps the rows with
                ' the 500 highest pk_id values.
                colFilters("tblSQLLog") = "pk_id IN (SELECT TOP (@SQLLogCount) pk_id FROM tblSQLLog ORDER BY pk_id DESC)"
            Else
                colFilters("tblSQLLog") = "1 = 0"
            End If

            ' The name joins the catalog of the current connection string with the current time to
            ' the second.
            Dim strDatabaseName As String = New SqlConnectionStringBuilder(DAL.SQLHelper.CON_STR).InitialCatalog & "_Snapshot_" & Format(Now, "yyyyMMddHHmmss")
            Dim colNotMade As List(Of String)
            Me.Cursor = Cursors.WaitCursor
            ShowProgressBar("Creating schema snapshot " & strDatabaseName, Me)
            ' The inner Finally restores the progress bar and cursor even when creation throws;
            ' the exception then reaches the outer Catch and is shown.
            Try
                colNotMade = New DAL.PartialSchemaDAL().CreatePartialSchema(strDatabaseName, colFilters, colValues)
            Finally
                EndProgressBar(Me)
                Me.Cursor = Cursors.Default
            End Try
            ' colNotMade holds the names the data layer reports as not created; they are listed in
            ' the message rather than treated as an error.
            If colNotMade.Count = 0 Then
                ShowInformationMessage("Schema snapshot created in database '" & strDatabaseName & "'.")
            Else
                ShowInformationMessage("Schema snapshot created in database '" & strDatabaseName & "' without: " & String.Join(", ", colNotMade.ToArray) & ".")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The selected shops as a parameter list, "(@Shop0, @Shop1)", their IDs put in colValues.
    ''' </summary>
    Private Function ShopList(ByVal colValues As Dictionary(Of String, Object)) As String
        ' Names are numbered by how many have been added, so blank pieces leave no gaps; for
        ' example, "3,,7" gives "(@Shop0, @Shop1)" with @Shop0 = 3 and @Shop1 = 7.
        Dim colNames As New List(Of String)
        For Each strID As String In lstShops.SelectedIDs.Split(","c)
            If strID.Trim = "" Then Continue For
            colNames.Add("@Shop" & colNames.Count)
            ' CInt throws on a non-numeric ID, and the exception surfaces through the caller's
            ' Catch.
            colValues(colNames(colNames.Count - 1)) = CInt(strID)
        Next
        Return "(" & String.Join(", ", colNames.ToArray) & ")"
    End Function

    ''' <summary>
    ''' The condition of a date range on strColumn: from the start of the From day (when ticked) to
    ''' the end of the To day (when ticked); "" when neither is ticked.
    ''' </summary>
    Private Function DateRange(ByVal strColumn As String, ByVal dtpFrom As DateTimePicker, ByVal dtpTo As DateTimePicker, ByVal strParameter As String, ByVal colValues As Dictionary(Of String, Object)) As String
        Dim colConditions As New List(Of String)
        If dtpFrom.Checked Then
            ' .Date drops the picker's time so the range starts at midnight of the From day.
            colValues(strParameter & "From") = dtpFrom.Value.Date
            colConditions.Add(strColumn & " >= " & strParameter & "From")
        End If
        If dtpTo.Checked Then
            ' A To day of 5 March becomes a To value of 6 March 00:00, and the strict < keeps
            ' every time on 5 March.
            colValues(strParameter & "To") = dtpTo.Value.Date.AddDays(1)
            colConditions.Add(strColumn & " < " & strParameter & "To")
        End If
        ' With one end ticked only that bound is returned, such as "sale_date >= @SaleFrom"; each
        ' prefix yields two distinct names, ending in From and To, in colValues.
        Return String.Join(" AND ", colConditions.ToArray)
    End Function

    ''' <summary>
    ''' The filter of one kind of transaction: when ticked, its header table keeps the rows of the
    ''' shops' condition and the date range, and each line table the lines of those headers (the
    ''' same values in the columns of strKeys, such as "sale_id,shop_id"); when not ticked, all of
    ''' them come empty.
    ''' </summary>
    Private Sub AddTransactions(ByVal colFilters As Dictionary(Of String, String), ByVal colValues As Dictionary(Of String, Object), ByVal blnTicked As Boolean, ByVal dtpFrom As DateTimePicker, ByVal dtpTo As DateTimePicker, ByVal strParameter As String, ByVal strTable As String, ByVal strDateColumn As String, ByVal strShopCondition As String, ByVal strKeys As String, ByVal ParamArray strLineTables() As String)
        ' Starts as a condition no row meets, which is what an unticked kind keeps.
        Dim strCondition As String = "1 = 0"
        If blnTicked Then
            Dim colConditions As New List(Of String)
            If strShopCondition <> "" Then colConditions.Add(strShopCondition)
            Dim strDates As String = DateRange(strDateColumn, dtpFrom, dtpTo, strParameter, colValues)
            If strDates <> "" Then colConditions.Add(strDates)
            ' A ticked kind with no shop condition and no dates keeps every row through "1 = 1".
            strCondition = IIf(colConditions.Count = 0, "1 = 1", String.Join(" AND ", colConditions.ToArray))
        End If
        colFilters(strTable) = strCondition
        ' With no line tables given, strKeys is never split, so callers pass "" for it.
        For Each strLineTable As String In strLineTables
            Dim strMatch As String = ""
            For Each strKey As String In strKeys.Split(","c)
                ' Each key pairs the header and line columns and ends with AND so the header's
                ' condition can follow.
                strMatch &= strTable & "." & strKey & " = " & strLineTable & "." & strKey & " AND "
            Next
            ' For sales this gives EXISTS (SELECT 1 FROM tblSales WHERE tblSales.sale_id =
            ' tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id AND
            ' (condition)); the parentheses keep an OR inside the condition, as in transfers, from
            ' escaping the key match.
            colFilters(strLineTable) = "EXISTS (SELECT 1 FROM " & strTable & " WHERE " & strMatch & "(" & strCondition & "))"
        Next
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, like the Exit button.
            If e.Control And e.KeyCode = Keys.X Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtBatchFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSQLLog.KeyPress
        Try
            ' Backspace passes; any other key that is not a single digit is swallowed, so only
            ' digits can be typed into the SQL log count.
            If e.KeyChar <> ChrW(Keys.Back) Then
                'Match the Integer value
                If Regex.IsMatch(e.KeyChar, "^\d$") = False Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
