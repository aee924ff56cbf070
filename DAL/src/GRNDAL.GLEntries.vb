' Supports supplier-invoice stock entry: it fills the label table for barcode printing, lists open
' purchase orders, overwrites a current retail price, and posts or reposts general-ledger vouchers
' for an invoice. The GL methods share the objIntegration helper and the class fields
' m_Voucher_id1 (the purchase voucher) and m_Voucher_id2 (the cash payment voucher). funNewGLEntry
' creates the vouchers and stores both ids on the invoice through Update_SuppInv. funUpdateGLEntry
' must first load those ids with proSetVoucherIDs, then clears the detail lines and rebuilds them.
' GenerateGRNBarcode opens and commits its own transaction, while the other writers use the
' transaction the caller passes in.
Imports System.Data.SqlClient
Imports Model
Imports Utility

Partial Public Class GRNDAL


#Region "Follwoing Funtions Used in Auto Stock Entery While Supplier invoice"

    ''' <summary>
    ''' Rebuilds TmpLabels as one row per received unit of the given batch and shop, inside a single
    ''' transaction. If any step fails, the whole run rolls back, including the initial delete, so
    ''' the labels from the previous run stay in place.
    ''' </summary>
    Public Shared Sub GenerateGRNBarcode(ByVal mobjModel As Model.SupplierInvoice, ByVal MaxProCode As Integer)
        Dim dt As New DataTable
        Dim mSQL As String
        Dim da As SqlDataAdapter
        Dim Conn = New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        ' The delete and the inserts are enlisted in this transaction. The SELECT below uses its
        ' own adapter connection built from SQLHelper.CON_STR, so it runs outside this
        ' transaction.
        Dim trans As SqlTransaction = Conn.BeginTransaction
        Try

            ' Every existing row is removed, not just rows for this batch, so after commit the
            ' table holds only this run's labels.
            mSQL = "DELETE FROM TmpLabels"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, mSQL, Nothing, 0)

            ' Prod_code is the bare product number, or number-size code-combination code when the
            ' product's line item has assortment enabled, e.g. P1, S and C give "P1-S-C". Inner
            ' joins drop any item that lacks a current price (end_date null), size, combination or
            ' inventory row. Optional attributes come through left joins and ISNULL as ''. Company
            ' and Atbs4 are read from the configuration rows with config_no 116 and 70.
            mSQL = " SELECT     (SELECT     config_value " & _
                    "     FROM          tblRCMSConfiguration " & _
                    "            WHERE      (config_no = 116)) AS Company, " & _
                    "  case when(tblDefLineItems.IsAssortmentEnabled = 1) then " & _
                    " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code else " & _
                    " tblDefProducts.Product_number end AS Prod_code, " & _
                    "                  tblDefSizes.field_Name AS [Size], tblDefProducts.item_name, tblDefProductPrice.product_price, tblDefCombinitions.field_Name AS Combination, " & _
                    "                  tblProductionInventory.transfer_quantity, isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2, " & _
                    "                  ISNULL(tblDefDefects.field_name, '') AS Atbs3,      (SELECT     config_value " & _
                    "        FROM          tblRCMSConfiguration " & _
                    "           WHERE      (config_no = 70)) AS Atbs4,tblDefAgeGroups.field_name as Agegroup" & _
                    "                   FROM         tblDefProductPrice INNER JOIN " & _
                    "        tblDefProducts INNER JOIN " & _
                    "      tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                    "                  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                    "                  tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
                    "                  tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID INNER JOIN " & _
                    "                  tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID " & _
                    " LEFT OUTER JOIN " & _
                    "                  tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id " & _
                    " LEFT OUTER JOIN " & _
                    "                  tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id" & _
                    " LEFT OUTER JOIN    tblDefLineItems on   tblDefLineItems.line_item_id = tblDefProducts.line_item_id" & _
                    " LEFT OUTER JOIN " & _
                    "                  tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id" & _
                    " LEFT OUTER JOIN " & _
                    "                  tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id " & _
                    "                  Where (tblDefProductPrice.end_date Is Null) AND (ISNULL(tblDefProducts.Barcode_Print, 0) = 0) And (tblProductionInventory.Batch_No In(@batch_no)) AND (tblProductionInventory.shop_id in (@shop_id)) "
            da = New SqlDataAdapter(mSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@batch_no", mobjModel.batch_no)
            da.SelectCommand.Parameters.AddWithValue("@shop_id", mobjModel.shop_id)
            da.Fill(dt)
            da = Nothing

            ' Throwing here reaches the Catch, which rolls back the delete as well.
            If dt.Rows.Count = 0 Then
                Throw New Exception("No data found or products are marked as 'No Barcode Print'")
            End If

            Dim i As Integer
            Dim j As Integer

            For i = 0 To dt.Rows.Count - 1
                ' One identical label is written per unit, so a transfer_quantity of 3 yields
                ' three rows, and 0 or a negative quantity yields none. CInt rounds fractional
                ' quantities to even (2.5 becomes 2) and throws on a null quantity, which rolls
                ' back the run.
                For j = 1 To CInt(dt.Rows(i).Item("transfer_quantity"))

                    ' A code longer than MaxProCode is skipped silently, with no error. For
                    ' example, with MaxProCode 12, "P1-S-C" (length 6) is labelled.
                    If Len(dt.Rows(i).Item("Prod_code")) <= MaxProCode Then
                        mSQL = "INSERT INTO TmpLabels (Company, prod_code, prod_name, prod_size, prod_color, prod_price," & _
                                "prod_atbs1,prod_atbs2,prod_atbs3,prod_atbs4,prod_atbs5,prod_atbs6,batch_no,supplier_id) " & _
                                "VALUES (@Company, @prod_code, @prod_name, @prod_size, @prod_color, @prod_price, " & _
                                "@prod_atbs1, @prod_atbs2, @prod_atbs3, @prod_atbs4, @prod_atbs5, Null, @batch_no, @supplier_id)"
                        ' The command must carry trans, because its connection has an open
                        ' transaction. prod_atbs6 is always written as Null, and Agegroup, which
                        ' has no ISNULL, becomes "" through ToString on DBNull.
                        Using cmdLabel As New SqlCommand(mSQL, trans.Connection, trans)
                            cmdLabel.Parameters.AddWithValue("@Company", dt.Rows(i).Item("Company").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_code", dt.Rows(i).Item("Prod_code").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_name", dt.Rows(i).Item("item_name").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_size", dt.Rows(i).Item("Size").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_color", dt.Rows(i).Item("Combination").ToString)
                            ' The price is passed as its raw value rather than as text, unlike the
                            ' other columns.
                            cmdLabel.Parameters.AddWithValue("@prod_price", dt.Rows(i).Item("product_price"))
                            cmdLabel.Parameters.AddWithValue("@prod_atbs1", dt.Rows(i).Item("Atbs1").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_atbs2", dt.Rows(i).Item("Atbs2").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_atbs3", dt.Rows(i).Item("Atbs3").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_atbs4", dt.Rows(i).Item("Atbs4").ToString)
                            cmdLabel.Parameters.AddWithValue("@prod_atbs5", dt.Rows(i).Item("Agegroup").ToString)
                            cmdLabel.Parameters.AddWithValue("@batch_no", Convert.ToString(mobjModel.batch_no))
                            cmdLabel.Parameters.AddWithValue("@supplier_id", Convert.ToString(mobjModel.supplier_id))
                            cmdLabel.ExecuteNonQuery()
                        End Using
                    End If
                Next
            Next i
            trans.Commit()
        Catch ex As Exception
            ' The rollback runs before the rethrow, and the Finally disposes the connection on
            ' both paths.
            trans.Rollback()
            Throw ex
        Finally
            Conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns purchase orders with status 1 whose po_type equals the enum member name of
    ''' EnumTransactionType.Purchase. po_no is returned as text, and po_date uses SQL Server style
    ''' 106 (day, short month name, four-digit year). The table is named from
    ''' EnumHashTableKeyConstants.tblPO.
    ''' </summary>
    Public Function GetPO() As DataTable
        Dim adp As SqlDataAdapter
        Try
            Dim strSQL As String
            ' When DatalogEntery is True, a sixth column, UserType, is added under the header
            ' [User Type]; otherwise the table has five columns.
            If DatalogEntery = False Then
                strSQL = "select  po_id, convert(varchar(10), po_no) as po_no, Convert(varchar(11), po_date, 106) AS po_date, supplier_id, shop_id " & _
                        " from tblPurchaseOrders Where status = 1 and po_type = '" & Utility.EnumTransactionType.Purchase.ToString() & "'"
            Else
                strSQL = "select  po_id, convert(varchar(10), po_no) as po_no, Convert(varchar(11), po_date, 106) AS po_date, supplier_id, shop_id, UserType as [User Type] " & _
                        " from tblPurchaseOrders Where status = 1 and po_type = '" & Utility.EnumTransactionType.Purchase.ToString() & "'"
            End If
            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtAll As New DataTable(EnumHashTableKeyConstants.tblPO.ToString())
            adp.Fill(dtAll)
            Return dtAll
        Catch SqlExp As SqlException
            Throw SqlExp
        Catch Exp As Exception
            Throw Exp
        Finally
            adp = Nothing
        End Try
    End Function


#End Region

#Region "Following Function for Updating Retail Price if changed"
    ''' <summary>
    ''' Changes the open price row (end_date null) of the item in place, so no new price row is
    ''' created. If no open row exists, nothing is updated and no error is raised. The statement
    ''' text is then logged through ActivityLog on the same transaction, so the update and its log
    ''' entry commit or roll back together.
    ''' </summary>
    Public Sub Update_Retail_Price(ByVal objSI As Model.SupplierInvoice, ByVal Product_Item_Id As Integer, ByVal Retail_Price As Double, ByVal Trans As SqlTransaction)
        Try

            Dim strSql As String = "update tblDefProductPrice set product_price=" & Retail_Price & " where product_item_id=" & Product_Item_Id & " and end_date is NULL"

            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSql, Nothing, 0)
            ' These ActivityLog fields are overwritten on each call and are read by BuildSQLLog.
            objSI.ActivityLog.SQLType = "UPDATE"
            objSI.ActivityLog.TableName = "tblDefProductPrice"
            objSI.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, Trans)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


#Region "Funtion for New GL Entry"

    ''' <summary>
    ''' Posts the purchase voucher (JV for cash, PV otherwise) and its detail lines. For cash
    ''' invoices it also posts a CPV payment voucher that credits shop cash in hand and debits the
    ''' supplier by total_amount. A False return leaves the earlier writes in trans, because this
    ''' method does not undo them.
    ''' </summary>
    Private Function funNewGLEntry(ByVal objSI As Model.SupplierInvoice, _
                                  ByVal trans As SqlTransaction) As Boolean
        Try
            Dim bln As Boolean
            Dim ShopCashInHandCode As Integer
            Dim SupplierCode As Integer
            objIntegration = New IntegrationDAL

            ' Val yields 0 for "", "0" or non-numeric text, and in that case no voucher is posted
            ' and True is returned.
            If Val(objSI.invoice_amount) = 0 Then Return True 'Exit function
            'Insertion in ledgermaster,Ledgerpostings
            objIntegration.strVType = IIf(objSI.payment_mode = Utility.EnumSaleTransactionType.Cash.ToString, "JV", "PV")
            objIntegration.ShopId = objSI.shop_id
            objIntegration.VoucherDate = objSI.invoice_date
            objIntegration.DueDate = objSI.due_date
            objIntegration.Comments = "Purchase from Vendor"
            objIntegration.Mode = "Save"
            ' m_Voucher_id1 is taken from objIntegration.voucher_id right after this save, before
            ' the CPV save below reuses the same object.
            bln = objIntegration.funSaveVoucherMaster(trans)
            If bln = False Then : Return False : End If
            m_Voucher_id1 = objIntegration.voucher_id

            'Insertion in tblGLVoucherDetail
            If funDetailInsertion(objSI, trans) = False Then
                Return False
            End If

            ' The CPV master carries the cash-in-hand account in master_dtlCode, and its two
            ' detail lines balance: a credit to cash in hand and a debit to the supplier, both for
            ' total_amount.
            If objSI.payment_mode = Utility.EnumSaleTransactionType.Cash.ToString Then
                'When FE/VE sale type is Cash
                'Insertion in GlVoucher
                ShopCashInHandCode = CInt(objIntegration.funGetShopConfigValue("gl_acc_cash_in_hand"))
                ' A missing or non-positive account code shows a message and returns False after
                ' the purchase voucher has already been written in trans.
                If ShopCashInHandCode <= 0 Then
                    MsgBox("GL Shop Cash in Hand Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                SupplierCode = objIntegration.funGetSupplierID(trans, objSI.supplier_id)
                If SupplierCode <= 0 Then
                    MsgBox("GL Supplier Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If
                objIntegration.strVType = "CPV"
                objIntegration.VoucherDate = objSI.invoice_date
                objIntegration.DueDate = objSI.due_date
                objIntegration.Mode = "Save"

                ' Single quotes in the bill number are doubled. For example, bill "B7", batch 12
                ' and invoice 5 give "Paid to Vendor, Bill No:B7, Batch No:12, Invoice No:5". The
                ' same text is rebuilt before each of the three saves.
                If (objSI.bill_no).trim.Length > 0 Then
                    objIntegration.Comments = "Paid to Vendor, Bill No:" & (objSI.bill_no).trim.Replace("'", "''") & ""
                Else
                    objIntegration.Comments = "Paid to Vendor"
                End If

                If (objSI.batch_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Batch No:" & (objSI.batch_no).ToString
                End If

                If (objSI.invoice_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Invoice No:" & (objSI.invoice_no).ToString
                End If

                objIntegration.master_dtlCode = ShopCashInHandCode
                bln = objIntegration.funSaveVoucherMaster(trans)
                If bln = False Then : Return False : End If

                ' This id and m_Voucher_id1 are written to the invoice by Update_SuppInv, which is
                ' where funUpdateGLEntry later reads them from.
                m_Voucher_id2 = objIntegration.voucher_id

                'Insertion in tblglvoucherdetail
                objIntegration.dtlCode = ShopCashInHandCode
                objIntegration.dr_Amount = 0
                ' This is the credit side of the payment: cash in hand goes down by the invoice
                ' total.
                objIntegration.cr_Amount = objSI.total_amount
                If (objSI.bill_no).trim.Length > 0 Then
                    objIntegration.Comments = "Paid to Vendor, Bill No:" & (objSI.bill_no).trim.Replace("'", "''") & ""
                Else
                    objIntegration.Comments = "Paid to Vendor"
                End If
                If (objSI.batch_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Batch No:" & (objSI.batch_no).ToString
                End If
                If (objSI.invoice_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Invoice No:" & (objSI.invoice_no).ToString
                End If
                objIntegration.Mode = "Save"
                bln = objIntegration.funSaveVoucherDetail(trans)
                If bln = False Then : Return False : End If


                objIntegration.dtlCode = SupplierCode
                ' This is the debit side, which matches the credit above so the CPV balances.
                objIntegration.dr_Amount = objSI.total_amount
                objIntegration.cr_Amount = 0
                If (objSI.bill_no).trim.Length > 0 Then
                    objIntegration.Comments = "Paid to Vendor, Bill No:" & (objSI.bill_no).trim.Replace("'", "''") & ""
                Else
                    objIntegration.Comments = "Paid to Vendor"
                End If
                If (objSI.batch_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Batch No:" & (objSI.batch_no).ToString
                End If
                If (objSI.invoice_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Invoice No:" & (objSI.invoice_no).ToString
                End If
                objIntegration.Mode = "Save"
                bln = objIntegration.funSaveVoucherDetail(trans)
                If bln = False Then : Return False : End If
            End If

            'update in supplier invoice table
            If objIntegration.Update_SuppInv(m_Voucher_id1, m_Voucher_id2, objSI.shop_id, trans) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Funtion for Updating GL entry"

    ''' <summary>
    ''' Reposts an edited invoice. It updates the purchase voucher master, replaces its detail
    ''' lines, and brings the CPV in line with the change between strPreviousMode and the new
    ''' payment mode. Cash to Credit deletes the CPV. Credit to Cash creates a new CPV. Cash to
    ''' Cash, or an empty strPreviousMode, updates the existing CPV.
    ''' </summary>
    Private Function funUpdateGLEntry(ByVal objSI As Model.SupplierInvoice, _
                                     ByVal trans As SqlTransaction, Optional ByVal strPreviousMode As String = "") As Boolean
        Try
            Dim strSQL As String
            Dim bln As Boolean
            Dim ShopCashInHandCode As Integer
            Dim SupplierCode As Integer
            objIntegration = New IntegrationDAL
            ' If no invoice row matches, proSetVoucherIDs leaves both fields at whatever values
            ' they already held.
            proSetVoucherIDs(trans, objSI.invoice_id, objSI.shop_id)
            ' An invoice with no purchase voucher gets no GL change from an edit, and True is
            ' returned.
            If m_Voucher_id1 = 0 Then Return True 'Exit function

            If ValidateFYear(trans, m_Voucher_id1, m_Voucher_id2) = False Then
                Return False
            End If

            objIntegration.voucher_id = CInt(m_Voucher_id1)
            objIntegration.strVType = IIf(objSI.payment_mode = Utility.EnumSaleTransactionType.Cash.ToString, "JV", "PV")
            objIntegration.ShopId = objSI.shop_id
            objIntegration.GLShopCode = objIntegration.funGetShopConfigValue("gl_shop_code")
            objIntegration.VoucherDate = objSI.invoice_date
            objIntegration.DueDate = objSI.due_date
            objIntegration.Comments = "Purchase from Vendor"
            objIntegration.Mode = "Update"

            bln = objIntegration.funSaveVoucherMaster(trans)
            If bln = False Then
                Return False
            End If

            ' GL_LocID is needed in the delete filters below, so it is loaded first when it is
            ' still 0.
            If objIntegration.GL_LocID = 0 Then
                If objIntegration.proSetGLVariables(trans) = False Then
                    Return False
                End If
            End If

            'Deleting in tblGLVoucherDetail
            strSQL = "Delete from tblGLVoucherDetail Where voucher_id = " & m_Voucher_id1 & " AND location_id = " & objIntegration.GL_LocID
            ' All lines of the purchase voucher at this location are removed, so that
            ' funDetailInsertion can write a fresh set without duplicates.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQL = strSQL
            objSI.ActivityLog.SQLType = "DELETE"
            objSI.ActivityLog.TableName = "tblGLVoucherDetail"
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            ' strPreviousMode is compared with the literal "Cash", while the new mode is compared
            ' with the enum member name "Credit". The CPV master and its lines are removed only
            ' when a cash invoice becomes credit.
            If strPreviousMode = "Cash" AndAlso objSI.payment_mode = Utility.EnumSaleTransactionType.Credit.ToString Then
                ''Delete in tblGLvoucher
                strSQL = "Delete From tblGlVoucher Where voucher_id = " & m_Voucher_id2 _
                       & " AND location_id = " & objIntegration.GL_LocID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                objSI.ActivityLog.SQL = strSQL
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.TableName = "tblGlVoucher"
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

                'Deleting in tblGLVoucherDetail
                strSQL = "Delete from tblGLVoucherDetail Where voucher_id = " & m_Voucher_id2 & " AND location_id = " & objIntegration.GL_LocID
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                ' The field is zeroed after the deletes, so the following cleanup and later code
                ' no longer refer to the removed CPV.
                m_Voucher_id2 = 0
                objSI.ActivityLog.SQL = strSQL
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.TableName = "tblGLVoucherDetail"
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            End If

            'TO UPDATE THE VOUCHER WHEN SHOP CASH OR CREDIT ACCOUNT CODE IS CHANGED
            strSQL = "Delete from tblGLVoucherDetail Where voucher_id = " & m_Voucher_id2 & " AND location_id = " & objIntegration.GL_LocID
            ' This runs for every mode. Clearing the CPV lines before the cash branch re-adds them
            ' prevents duplicate lines, and lets a changed cash-in-hand or supplier account take
            ' effect.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSI.ActivityLog.SQL = strSQL
            objSI.ActivityLog.SQLType = "DELETE"
            objSI.ActivityLog.TableName = "tblGLVoucherDetail"
            UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)

            'Detail insertion
            If funDetailInsertion(objSI, trans) = False Then
                Return False
            End If

            If objSI.payment_mode = Utility.EnumSaleTransactionType.Cash.ToString Then

                'Insertion in glvoucher
                ShopCashInHandCode = CInt(objIntegration.funGetShopConfigValue("gl_acc_cash_in_hand"))
                SupplierCode = objIntegration.funGetSupplierID(trans, objSI.supplier_id)

                objIntegration.strVType = "CPV"
                objIntegration.VoucherDate = objSI.invoice_date
                objIntegration.DueDate = objSI.due_date
                ' A Credit to Cash edit has no CPV yet, so a new one is saved. Any other previous
                ' mode, including the default "", updates the CPV whose id is in m_Voucher_id2.
                If strPreviousMode = "Credit" Then
                    objIntegration.Mode = "Save"
                Else
                    objIntegration.Mode = "Update"
                    objIntegration.voucher_id = CInt(m_Voucher_id2)
                End If
                If (objSI.bill_no).trim.Length > 0 Then
                    objIntegration.Comments = "Paid to Vendor, Bill No:" & (objSI.bill_no).trim.Replace("'", "''") & ""
                Else
                    objIntegration.Comments = "Paid to Vendor"
                End If

                If (objSI.batch_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Batch No:" & (objSI.batch_no).ToString
                End If

                If (objSI.invoice_no).ToString.trim.Length > 0 Then
                    objIntegration.Comments &= ", Invoice No:" & (objSI.invoice_no).ToString
                End If

                objIntegration.master_dtlCode = ShopCashInHandCode
                bln = objIntegration.funSaveVoucherMaster(trans)
                If bln = False Then : Return False : End If

                ' In "Save" mode this is the new CPV id. The invoice, credit until now, is given it,
                ' as its later updates and its delete take the CPV from the invoice.
                m_Voucher_id2 = objIntegration.voucher_id
                If strPreviousMode = "Credit" Then
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, "Update tblSupplierInvoice Set voucher_id2 = @voucher_id2 where invoice_id = @invoice_id and shop_id = @shop_id", New SqlParameter() {New SqlParameter("@voucher_id2", objIntegration.voucher_id), New SqlParameter("@invoice_id", objSI.invoice_id), New SqlParameter("@shop_id", objSI.shop_id)})
                End If

                'Insertion in tblglvoucherdetail
                objIntegration.dtlCode = ShopCashInHandCode
                ' The two lines use the same credit-cash and debit-supplier pattern as
                ' funNewGLEntry and reuse the Comments text built above for the master.
                objIntegration.dr_Amount = 0
                objIntegration.cr_Amount = objSI.total_amount
                objIntegration.Mode = "Save"
                bln = objIntegration.funSaveVoucherDetail(trans)
                If bln = False Then : Return False : End If

                objIntegration.dtlCode = SupplierCode
                objIntegration.dr_Amount = objSI.total_amount
                objIntegration.cr_Amount = 0
                objIntegration.Mode = "Save"
                bln = objIntegration.funSaveVoucherDetail(trans)
                If bln = False Then : Return False : End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "ProcedureHelpers"

    ''' <summary>
    ''' Reads within trans, so it sees invoice changes made earlier in the same transaction. ISNULL
    ''' turns a missing id into 0, which funUpdateGLEntry treats as "never posted". If several rows
    ''' match, only the first is used.
    ''' </summary>
    Private Sub proSetVoucherIDs(ByVal trans As SqlTransaction, ByVal invoice_id As Integer, ByVal shop_id As Integer)
        Dim cmd As New SqlCommand
        Dim da As SqlDataAdapter
        Dim dt As DataTable
        Try
            Dim mSQL As String = "Select isnull(voucher_id1,0) as voucher_id1 , isnull(voucher_id2,0) as voucher_id2 from tblSupplierInvoice where invoice_id=" & invoice_id & " and shop_id=" & shop_id & ""
            dt = New DataTable

            cmd.CommandText = mSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            ' When no row is found, the method leaves m_Voucher_id1 and m_Voucher_id2 unchanged
            ' rather than resetting them.
            If dt.Rows.Count = 0 Then Exit Sub
            m_Voucher_id1 = CLng(dt.Rows(0).Item("voucher_id1"))
            m_Voucher_id2 = CLng(dt.Rows(0).Item("voucher_id2"))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region

End Class
