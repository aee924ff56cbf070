' Rebuilds the general-ledger voucher lines for a goods receipt when its supplier invoice is
' edited, and supplies the lookups and checks used around purchase posting. funDelGLEntry creates
' the shared objIntegration instance, calls proSetVoucherIDs and then reads m_Voucher_id1, before
' removing detail and then master rows for the invoice's two voucher ids. funDetailUpdation relies
' on objIntegration and m_Voucher_id1 already holding those values. It credits the supplier
' control account with the invoice total, debits stock either as one amount or per mapped line
' item, then saves, updates or deletes the sales tax, loading, freight and other-expense lines
' depending on each amount. Both run every write on the caller's SqlTransaction, so commit or
' rollback of the whole set is left to the caller; the remaining functions open their own
' connections.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model
Partial Public Class GRNDAL

    ''' <summary>
    ''' Returns True both when the voucher rows were removed and when the invoice has no voucher at
    ''' all; False means one of the IntegrationDAL deletes reported failure.
    ''' </summary>
    Private Function funDelGLEntry(ByVal trans As SqlTransaction, ByVal invoice_id As Integer, ByVal shop_id As Integer) As Boolean
        Try
            ' A fresh instance replaces whatever objIntegration held, and funDetailUpdation later
            ' reads and writes this same field.
            objIntegration = New IntegrationDAL
            Dim strVoucherAppends As String

            proSetVoucherIDs(trans, invoice_id, shop_id)
            ' A zero id after proSetVoucherIDs means no voucher is linked to this invoice and
            ' shop, so nothing is deleted and the call counts as success.
            If m_Voucher_id1 = 0 Then Return True

            objIntegration.voucher_id = m_Voucher_id1
            objIntegration.ShopId = shop_id
            ' Both ids go in as one comma list; for example ids 15 and 16 give "15,16", which the
            ' detail and master deletes both receive.
            strVoucherAppends = m_Voucher_id1 & "," & m_Voucher_id2

            ' Detail rows are removed before master rows. A False from either stops here without
            ' undoing the earlier delete; reversing it is left to the caller's transaction.
            If Not objIntegration.funDelDetailEntry(trans, strVoucherAppends) Then
                Return False
            End If
            If Not objIntegration.funDelMasterEntry(trans, strVoucherAppends) Then
                Return False
            End If
            Return True
        Catch ex As Exception

            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Writes the voucher lines for one supplier invoice into voucher m_Voucher_id1 in a fixed
    ''' order: supplier credit, stock debit or debits, then sales tax, loading, freight and other
    ''' expense. A False from any save returns False at once, leaving the rows written so far for
    ''' the caller's transaction to roll back.
    ''' </summary>
    Private Function funDetailUpdation(ByVal objSI As SupplierInvoice, ByVal trans As SqlTransaction) As Boolean
        Dim strCoaDetailCodes As String = ""
        Dim dtbl As New DataTable
        Dim sqlCmd As New SqlCommand
        Dim blnResult As Boolean
        Try
            Dim intSupplierCtrlID As Integer
            Dim intSalesTaxDeductedID As Integer
            Dim intLoadingAccID As Integer
            Dim intFreightAccID As Integer
            Dim intOtherExpAccID As Integer
            Dim intStockAccID As Integer
            Dim arrLineItem(), arrDistinctLineItem() As String
            Dim mValue, mSalesTax As Double
            Dim mGroupItem As String = String.Empty
            Dim mLineItem As Integer


            ' The supplier's control account comes from IntegrationDAL, while the other five
            ' account ids are read from system configuration and reused for every line and for the
            ' keep-list of the cleanup delete.
            intSupplierCtrlID = objIntegration.funGetSupplierID(trans, objSI.supplier_id)
            intSalesTaxDeductedID = GetSystemConfigurationValue("gl_acc_sales_tax_deducted")
            intLoadingAccID = GetSystemConfigurationValue("gl_acc_loading_expense")
            intFreightAccID = GetSystemConfigurationValue("gl_acc_freight_expense")
            intOtherExpAccID = GetSystemConfigurationValue("gl_acc_other_expense")
            intStockAccID = GetSystemConfigurationValue("gl_acc_stock_value_account")


            ' First line: the supplier control account is credited with the full invoice total, in
            ' Update mode, so an existing row for that account is expected.
            objIntegration.dtlCode = intSupplierCtrlID
            objIntegration.dr_Amount = 0
            objIntegration.cr_Amount = objSI.total_amount
            objIntegration.Comments = "GRN Entry"
            ' Single quotes in the bill number and GRN comment are doubled before being joined
            ' into the text; every later line builds its comment the same way.
            If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
            If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
            If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
            If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")
            objIntegration.Mode = "Update"

            blnResult = objIntegration.funSaveVoucherDetail(trans)
            If blnResult = False Then
                Return False
            End If

            ' Only the exact string "False" selects the single stock line; any other value takes
            ' the per-line-item branch.
            If GetSystemConfigurationValue("line_item_wise_integrated") = "False" Then
                mValue = objIntegration.funGetStockValue(trans, objSI.batch_no) + objSI.adjustment_amount
                objIntegration.dtlCode = intStockAccID
                ' The stock debit is the total minus tax and expenses, so the lines balance.
                ' Example: total 1000, sales tax 150, freight 20, loading 10, other 0 gives a
                ' stock debit of 820, and 820 + 150 + 20 + 10 equals the 1000 credit.
                objIntegration.dr_Amount = objSI.total_amount
                ' Tax is the amount already stored for the batch plus Val of the invoice's own
                ' sales_tax; the same sum is computed again later for the sales tax line.
                mSalesTax = objIntegration.funGetSalesTax(trans, objSI.batch_no) + Val(objSI.sales_tax)

                ' Only positive tax is subtracted, whereas each expense is subtracted whenever it
                ' is nonzero, so a negative expense raises the stock debit.
                If mSalesTax > 0 Then
                    objIntegration.dr_Amount -= mSalesTax 's incoming sales tax
                End If
                If objSI.FreightExp <> 0 Then
                    objIntegration.dr_Amount -= objSI.FreightExp
                End If
                If objSI.LoadingExp <> 0 Then
                    objIntegration.dr_Amount -= objSI.LoadingExp
                End If
                If objSI.OtherExp <> 0 Then
                    objIntegration.dr_Amount -= objSI.OtherExp
                End If
                objIntegration.cr_Amount = 0

                objIntegration.Mode = "Update"
                objIntegration.Comments = "GRN Entry"
                If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
                If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
                If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")

                blnResult = objIntegration.funSaveVoucherDetail(trans)

                If blnResult = False Then
                    Return False
                End If

            Else
                ' Every product's line item must map to a GL account; the first unmapped one shows
                ' a message box and returns False after the supplier line has already been saved.
                For Each objI As ProductionInventory In objSI.lstProInventory
                    mLineItem = GetLineItem(trans, objI.Product_Item_ID)
                    If Val(LItemMapping(trans, mLineItem)) <= 0 Then
                        MsgBox("Line Item '" & GetLItemName(trans, mLineItem) & "' is not mapped", MsgBoxStyle.Information)
                        Return False
                    End If
                    mGroupItem &= "," & mLineItem
                Next
                ' Strips the leading comma. With an empty inventory list the string is empty and
                ' the length passed to Right becomes -1, which Right rejects with an exception.
                mGroupItem = Right(mGroupItem, Len(mGroupItem) - 1)

                ' Splits the list and keeps each line item once in first-seen order; for example
                ' items 3,5,3 become 3 and 5.
                arrLineItem = Split(mGroupItem, ",")
                Dim arr As New ArrayList()

                Dim k As Integer
                For k = 0 To arrLineItem.Length - 1
                    If Not arr.Contains(arrLineItem(k).Trim) Then arr.Add(arrLineItem(k).Trim)
                Next k

                arrDistinctLineItem = New String(arr.Count - 1) {}
                arr.CopyTo(arrDistinctLineItem)

                Dim mLineItemId As Integer
                Dim j As Integer
                ' One debit line is written per distinct line item, valued as the net of all
                ' products belonging to it.
                For j = 0 To arrDistinctLineItem.Length - 1
                    mLineItemId = arrDistinctLineItem(j)
                    mValue = 0
                    For Each objI As ProductionInventory In objSI.lstProInventory
                        mLineItem = GetLineItem(trans, objI.Product_Item_ID)
                        If mLineItem = mLineItemId Then
                            ' Net value is quantity times gross price less discount and sales tax.
                            ' Example: 10 × 20 − (5 + 15) = 180 plus 2 × 50 − (0 + 10) = 90 gives
                            ' 270 for that line item.
                            mValue += ((objI.transfer_quantity * objI.Gross_Unit_Price) - (objI.Product_Discount_amount + objI.Sale_Tax))
                        End If
                    Next

                    objIntegration.dtlCode = Val(LItemMapping(trans, mLineItemId))
                    ' The invoice adjustment is added only to the first line item's debit, so it
                    ' is counted once however many line items there are.
                    If j = 0 Then
                        objIntegration.dr_Amount = mValue + objSI.adjustment_amount
                    Else
                        objIntegration.dr_Amount = mValue
                    End If
                    objIntegration.cr_Amount = 0

                    objIntegration.Comments = "GRN Entry"
                    If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                    If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
                    If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
                    If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")

                    objIntegration.Mode = "Save"

                    dtbl = New DataTable
                    ' An existing row for this voucher and account decides between Save and
                    ' Update, overriding the Save set just above.
                    Dim strQuery As String = "select * from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & objIntegration.dtlCode & ""
                    sqlCmd.CommandText = strQuery
                    sqlCmd.Connection = trans.Connection
                    sqlCmd.Transaction = trans
                    Dim sqlDa As New SqlDataAdapter(sqlCmd)
                    sqlDa.Fill(dtbl)
                    If dtbl.Rows.Count = 0 Then
                        objIntegration.Mode = "Save"

                    Else
                        objIntegration.Mode = "Update"

                    End If

                    blnResult = objIntegration.funSaveVoucherDetail(trans)

                    If blnResult = False Then
                        Return False
                    End If
                    ' Each written account id is collected so the cleanup delete keeps it.
                    strCoaDetailCodes &= "," & objIntegration.dtlCode
                Next

                'SI for T1,T2,T3......Tn
                strCoaDetailCodes = Right(strCoaDetailCodes, Len(strCoaDetailCodes) - 1)
                ' The keep-list adds the freight, loading, other-expense, sales-tax, stock and
                ' supplier accounts to the line-item accounts, so only line-item rows no longer on
                ' the GRN fall outside it.
                strCoaDetailCodes = strCoaDetailCodes & "," & intFreightAccID & "," & intLoadingAccID & "," & intOtherExpAccID & "," & intSalesTaxDeductedID & "," & intStockAccID & "," & intSupplierCtrlID

                ' Removes stock lines whose line item no longer appears among this invoice's
                ' products; the statement is then recorded through the activity log on the same
                ' transaction.
                Dim strQuery1 As String = "Delete from tblGLVoucherDetail Where voucher_id = " & m_Voucher_id1 & " and coa_detail_id not in (" & strCoaDetailCodes & ")"

                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strQuery1)
                objSI.ActivityLog.TableName = "tblGLVoucherDetail"
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.SQL = strQuery1
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            End If

            ''''''SI for T1 for Sales Tax 
            mSalesTax = objIntegration.funGetSalesTax(trans, objSI.batch_no) + objSI.sales_tax


            ' Positive tax saves or updates the sales-tax-deducted line; zero or negative tax
            ' deletes any such line so an earlier value does not remain.
            If mSalesTax > 0 Then
                dtbl = New DataTable
                ' The lookup reads the configured account again rather than intSalesTaxDeductedID;
                ' both come from the same setting, so they name the same account.
                Dim strQuery As String = "select * from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & GetSystemConfigurationValue("gl_acc_sales_tax_deducted") & ""
                sqlCmd.CommandText = strQuery
                sqlCmd.Connection = trans.Connection
                sqlCmd.Transaction = trans
                Dim sqlDa As New SqlDataAdapter(sqlCmd)
                sqlDa.Fill(dtbl)
                If dtbl.Rows.Count = 0 Then
                    objIntegration.Mode = "Save"

                Else
                    objIntegration.Mode = "Update"

                End If
                ' The account and amounts are set after the mode is chosen, since the lookup above
                ' only decides Save or Update.
                objIntegration.dtlCode = intSalesTaxDeductedID
                objIntegration.dr_Amount = mSalesTax
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Sale Tax against GRN"
                If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
                If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
                If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    Return False
                End If
            Else
                ' Deleting when no row exists simply removes nothing, so this branch runs whether
                ' or not a tax line was written before.
                Dim strQuery As String = "Delete from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & intSalesTaxDeductedID & ""
                blnResult = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strQuery)
                ' The delete is recorded by setting the activity-log fields and passing the log to
                ' BuildSQLLog inside the same transaction.
                objSI.ActivityLog.SQL = strQuery
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.TableName = "TblGlVoucherDetail"
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            End If

            ''''''''''LOADING EXPENSE E1
            If objSI.LoadingExp <> 0 Then
                ' The loading line follows the sales-tax pattern, except that any nonzero amount,
                ' negative included, is written and only exactly zero deletes the line.
                dtbl = New DataTable
                Dim strQuery As String = "select * from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & GetSystemConfigurationValue("gl_acc_loading_expense") & ""
                sqlCmd.CommandText = strQuery
                sqlCmd.Connection = trans.Connection
                sqlCmd.Transaction = trans
                Dim sqlDa As New SqlDataAdapter(sqlCmd)
                sqlDa.Fill(dtbl)
                If dtbl.Rows.Count = 0 Then
                    objIntegration.Mode = "Save"
                Else
                    objIntegration.Mode = "Update"
                End If
                objIntegration.dtlCode = intLoadingAccID
                ' The debit is the loading amount as given; it matches the amount subtracted from
                ' the stock debit in the single-line branch.
                objIntegration.dr_Amount = objSI.LoadingExp
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Loading Expense against GRN"
                If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
                If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
                If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    Return False
                End If
            Else
                Dim strQuery As String = "Delete from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & intLoadingAccID & ""
                blnResult = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strQuery)
                objSI.ActivityLog.SQL = strQuery
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.TableName = "TblGlVoucherDetail"
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            End If

            ''''''''''FREIGHT EXPENSE E2
            If objSI.FreightExp <> 0 Then
                ' Freight uses the same nonzero test: save or update the freight account line,
                ' otherwise delete it.
                dtbl = New DataTable
                Dim strQuery As String = "select * from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & GetSystemConfigurationValue("gl_acc_freight_expense") & ""
                sqlCmd.CommandText = strQuery
                sqlCmd.Connection = trans.Connection
                sqlCmd.Transaction = trans
                Dim sqlDa As New SqlDataAdapter(sqlCmd)
                sqlDa.Fill(dtbl)
                If dtbl.Rows.Count = 0 Then
                    objIntegration.Mode = "Save"
                Else
                    objIntegration.Mode = "Update"
                End If
                objIntegration.dtlCode = intFreightAccID
                objIntegration.dr_Amount = objSI.FreightExp
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Freight Expense against GRN"
                If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
                If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
                If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    Return False
                End If
            Else
                ' Zero freight removes the freight account line from this voucher so an earlier
                ' freight amount does not remain.
                Dim strQuery As String = "Delete from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & intFreightAccID & ""
                blnResult = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strQuery)
                objSI.ActivityLog.SQL = strQuery
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.TableName = "TblGlVoucherDetail"
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            End If

            ''''''''''OTHER EXPENSE E3
            If objSI.OtherExp <> 0 Then
                ' Other expense is the last optional line and repeats the same save, update or
                ' delete choice for its account.
                dtbl = New DataTable()
                Dim strQuery As String = "select * from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & GetSystemConfigurationValue("gl_acc_other_expense") & ""
                sqlCmd.CommandText = strQuery
                sqlCmd.Connection = trans.Connection
                sqlCmd.Transaction = trans
                Dim sqlDa As New SqlDataAdapter(sqlCmd)
                sqlDa.Fill(dtbl)
                If dtbl.Rows.Count = 0 Then
                    objIntegration.Mode = "Save"
                Else
                    objIntegration.Mode = "Update"
                End If
                objIntegration.dtlCode = intOtherExpAccID
                objIntegration.dr_Amount = objSI.OtherExp
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Other Expense against GRN"
                If objSI.bill_no.Trim.Length > 0 Then objIntegration.Comments &= ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                If objSI.batch_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Batch No:" & objSI.batch_no.ToString
                If objSI.invoice_no.ToString.Trim.Length > 0 Then objIntegration.Comments &= ", Invoice No:" & objSI.invoice_no.ToString
                If objSI.GRN_Comment.Trim.Length > 0 Then objIntegration.Comments &= "," & objSI.GRN_Comment.Trim.Replace("'", "''")
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    Return False
                End If
            Else
                ' Zero other expense removes that account's line and logs the delete like the
                ' others.
                Dim strQuery As String = "Delete from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id1 & " and coa_detail_id =" & intOtherExpAccID & ""
                blnResult = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strQuery)
                objSI.ActivityLog.SQL = strQuery
                objSI.ActivityLog.SQLType = "DELETE"
                objSI.ActivityLog.TableName = "TblGlVoucherDetail"
                UtilityDAL.BuildSQLLog(objSI.ActivityLog, trans)
            End If
            ' Reached only when every save in the chosen branch and in the four optional blocks
            ' returned True.
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region "Purchase Inventory Posting"
    ''' <summary>
    ''' Returns a DataTable of the distinct line_item_id values for a comma-separated list of
    ''' product ids, using its own connection rather than a transaction.
    ''' </summary>
    Public Function GetLineItemCount(ByVal strProducts As String)
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String


            ' Each id is trimmed and bound to its own parameter; for example "4, 7,4" yields
            ' @product0 to @product2 inside the IN list, and DISTINCT collapses repeated line
            ' items.
            Dim arrProducts() As String = strProducts.Split(","c)
            Dim arrParamNames(arrProducts.Length - 1) As String
            Dim cmdProducts As New SqlCommand()
            For i As Integer = 0 To arrProducts.Length - 1
                arrParamNames(i) = "@product" & i
                cmdProducts.Parameters.AddWithValue(arrParamNames(i), arrProducts(i).Trim())
            Next

            strSql = "Select Distinct(line_item_id) AS LineItem from tbldefProducts where product_id in (" & String.Join(",", arrParamNames) & ")"
            cmdProducts.CommandText = strSql
            cmdProducts.Connection = New SqlConnection(SQLHelper.CON_STR)
            ' SqlDataAdapter.Fill opens and closes the new connection itself because it is given
            ' closed.
            da = New SqlDataAdapter(cmdProducts)
            Dim dtb As New DataTable
            da.Fill(dtb)
            Return dtb

        Catch ex As SqlException
            Throw ex

        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads the stored invoice date for the invoice and shop on its own connection, so a date
    ''' written inside an uncommitted transaction elsewhere is not seen.
    ''' </summary>
    Private Function GetGRNInvoiceDateTime(ByVal objSI As SupplierInvoice) As DateTime
        Try
            Dim strSql As String = "Select tblSupplierInvoice.invoice_date AS [Invoice Date] "
            strSql &= " FROM tblSupplierInvoice "
            strSql &= " WHERE tblSupplierInvoice.invoice_id = " & objSI.invoice_id & " AND tblSupplierInvoice.shop_id = " & objSI.shop_id & ""

            Return CDate(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql))

        Catch ex As Exception
            Throw ex
        End Try
    End Function
   ''' <summary>
   ''' When the decrypted integrated_with_gl setting equals "1", account mapping for the supplier
   ''' and shop is checked by IntegrationDAL; otherwise GL is not in use and the answer is always
   ''' True.
   ''' </summary>
   Public Function ValidateGLAcc(ByVal MSuppID As Integer, ByVal ShopId As Integer, Optional ByVal Condition As String = "") As Boolean
        Try
            Dim objDAL As New IntegrationDAL
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                Return objDAL.ValidateAccMapp_4Purchase(MSuppID, ShopId, Condition)
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True means some GRN posting date falls on or after the date being checked, so the receipt
    ''' lies inside a period that is already posted.
    ''' </summary>
    Public Function IsPosting_Exists(ByVal Shop_ID As Integer, ByVal Batch_No As Integer, Optional ByVal ForSave As Boolean = False, Optional ByVal dtp As DateTime = Nothing) As Boolean
        Try
            'if ForSave is true then Check GRN Update Record for Posting Exists and 
            'if ForSave is false then Check GRN Delete Record for Posting Exists  
            Dim strSql As String
            Dim da As SqlDataAdapter
            Dim dt As DataTable
            Dim dtrow As DataRow
            Dim dtServerDate As DateTime
            ' A dtp whose time is midnight (hour and minute 0) takes the server's current time of
            ' day before the comparison.
            If dtp <> Nothing Then
                ' The server clock is read only when dtp is supplied, and only its time of day is
                ' used.
                dtServerDate = CBOCollectionDAL.GetServerDateTime()
                If dtp.Hour = 0 And dtp.Minute = 0 Then
                    dtp = dtp.Date.Add(dtServerDate.TimeOfDay)
                End If
            End If
            ' The delete path gets the invoice date of the purchase batch, excluding rows whose
            ' invoice_no is 'ClosingInv'.
            If ForSave = False Then

                strSql = "Select distinct invoice_date from tblSupplierInvoice SI Inner join tblProductionInventory PI on  SI.Shop_ID = PI.Shop_ID and SI.Batch_No = PI.Batch_No " & _
                         " Where SI.Shop_ID = " & Shop_ID & " and SI.Batch_no= " & Batch_No & _
                         " and PI.Batch_Type = 'Purchase' and SI.invoice_no <> 'ClosingInv' "
                Dim objRpt As New DALReports
                dtrow = objRpt.ReturnDataRow(strSql)

                ' The date is passed as a typed parameter for SQL Server to compare.
                strSql = "Select Posting_Date from tblGRNPosting Where  @InvoiceDate < =   Posting_date "
                da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
                ' The first column of the returned row is the invoice date compared against every
                ' posting date.
                da.SelectCommand.Parameters.AddWithValue("@InvoiceDate", dtrow.Item(0))
                dt = New DataTable
                da.Fill(dt)
                ' Any posting on or after the invoice date makes the answer True; for example, an
                ' invoice dated one day before an existing posting date counts as posted.
                If dt.Rows.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' The save path compares the incoming receipt date, already given the server's
                ' time of day when it was midnight, against the posting dates in the same way.
                strSql = "Select Posting_Date from tblGRNPosting Where  @ReceiptDate < =  Posting_date "
                da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
                da.SelectCommand.Parameters.AddWithValue("@ReceiptDate", dtp)
                dt = New DataTable
                da.Fill(dt)
                If dt.Rows.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Any exception, including a batch with no matching invoice, gives False, which reads
            ' the same as no posting found.
            Return False
        End Try
    End Function


#End Region

End Class
