Imports System.Data.SqlClient
''' <summary>
''' Records goods returned to a supplier in SQL Server: a header row in tblSuppPurchaseReturn, one
''' tblProductionInventory row per returned item under the return batch number, a supplier ledger
''' entry and, when general-ledger integration is on, a PV voucher. Add, Update and Deleted each
''' open a connection and a transaction, and pass that transaction through the header, ledger,
''' detail, voucher and activity-log steps so these commit or roll back together. The IsValidate
''' functions stand apart from the write methods and throw on the first closing-date,
''' duplicate-number or physical-inventory rule that a return breaks. The GL helpers share the
''' objIntegration instance and the m_Voucher_id field, so a voucher master is set on objIntegration
''' before its detail lines are saved. The read functions build grid and size-matrix tables, largely
''' from a supplier invoice's purchase batch, and proPurchasePrint stages grouped rows in
''' tblTempReturnMatrix for printing.
''' </summary>
Public Class PurchaseReturnDAL
    ''' <summary>
    ''' Set once, in the constructor. When True, Add, AddDetail and UpdateDetail supply primary keys
    ''' from DALReports.GetMaxID instead of letting the database generate them, and the header
    ''' insert then skips SELECT SCOPE_IDENTITY(). It keeps its False default when the setting
    ''' cannot be read or converted.
    ''' </summary>
    Dim DatalogEntery As Boolean = False
#Region "Constructor"
    Sub New()
        Try
            ' Convert.ToBoolean accepts the texts True and False in any letter case. Any other
            ' value, or a failing lookup, lands in the empty Catch, so the field stays False and
            ' identity columns are used.
            DatalogEntery = Convert.ToBoolean(Utility.GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "Validate Add,Update,Delete"
    ''' <summary>
    ''' Runs the save checks in a fixed order and throws on the first that fails, so the message
    ''' names only the first broken rule; it returns True otherwise. objPR is ByRef and
    ''' BeforeLastPhyAuditDate is set before the physical-inventory exception is raised, so a caller
    ''' that catches the exception can still read the flag.
    ''' </summary>
    Public Function IsValidateForSave(ByRef objPR As Model.SuppPurchaseReturn) As Boolean
        Try
            ' A supplier must have an opening balance before any return can be recorded against
            ' it.
            If Not CommonDAL.SuppOpening(objPR.supplier_id) Then
                Throw New Exception("First define supplier opening balance ")
            End If
            ' The supplier's last closing is compared with the date part of the return only. A
            ' closing stamped at midnight of the return's own day therefore equals that date part
            ' and rejects the return, whatever time of day the return carries.
            If CommonDAL.LastClosingSupplier(objPR.supplier_id) >= objPR.return_date.Date Then
                Throw New Exception("Supplier Last closing date can't be greater than return date")
            End If

            ' Unlike the supplier check, the shop closing is compared with the full date and time
            ' of the return. A shop closing stamped at midnight does not block a return made later
            ' that same day, while a closing at the same instant or later does.
            If CommonDAL.LastClosingShop(objPR.shop_id) >= objPR.return_date Then
                Throw New Exception("Shop Last closing date can't be greater than invoice date")
            End If
            ' The return's own id is excluded, so re-saving an existing return does not collide
            ' with itself. The number must be unique per supplier only; two suppliers may each use
            ' the same return number.
            If funDuplicateReturnNo(objPR.return_id, objPR.return_no, objPR.supplier_id) Then
                Throw New Exception("Return No. can not be duplicated against supplier")
            End If
            Dim dt As New Date
            ' The comparison uses full date-time values, and equality also blocks the save. The
            ' flag is set on objPR before the exception, so the caller can tell this failure apart
            ' from the others.
            dt = CommonDAL.LastPhysicalDate(objPR.shop_id)
            If dt >= objPR.return_date Then
                objPR.BeforeLastPhyAuditDate = True
                Throw New Exception("Purchase date is less than or equal to the last Physical Inventory implemented." & vbCrLf & "Therefore Purchase Can't be Saved/Updated.")
            End If
            Return (True)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' For an edited return, both the date now submitted and the date already stored must fall
    ''' after the last physical inventory, so an edit can move a return neither out of nor into an
    ''' audited period. Example: last physical on day 10, stored return on day 9, new date day 12;
    ''' the stored date fails and the update is refused. No closing-date checks are made here.
    ''' </summary>
    Public Function isValidateForUpdate(ByVal objPR As Model.SuppPurchaseReturn) As Boolean
        Try
            ' Keeps the submitted date so it can be put back after return_date is overwritten with
            ' the stored value for the check.
            Dim tempInvDate As Date = objPR.return_date
            If funDuplicateReturnNo(objPR.return_id, objPR.return_no, objPR.supplier_id) Then
                Throw New Exception("Return No. can not be duplicated against supplier")
            End If
            ' GetReturnInvoiceDateTime reads the saved row by return_id and shop_id on a separate
            ' connection, outside any transaction the caller holds.
            objPR.return_date = GetReturnInvoiceDateTime(objPR)
            Dim dt As New Date
            dt = CommonDAL.LastPhysicalDate(objPR.shop_id)
            ' Both dates are compared by day here, unlike IsValidateForSave, which compares full
            ' timestamps. Or, not OrElse, is used, so both sides are always evaluated; either one
            ' failing is enough to refuse.
            If dt.Date >= objPR.return_date.Date Or dt.Date >= tempInvDate.Date Then
                objPR.BeforeLastPhyAuditDate = True
                Throw New Exception("Purchase date is less than or equal to the last Physical Inventory implemented." & vbCrLf & "Therefore Purchase Can't be Saved/Updated.")
            End If
            ' Restores the caller's date. When the physical-inventory check throws, this line is
            ' not reached, and return_date still holds the stored database value.
            objPR.return_date = tempInvDate
            Return (True)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletion is blocked by the supplier's last closing (compared with the full timestamp of
    ''' objPR.return_date) and by the last physical inventory (compared by day with the stored
    ''' return date). Shop closing and duplicate-number checks are not applied on delete.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objPR As Model.SuppPurchaseReturn) As Boolean
        Try
            Dim temp As New Date
            If CommonDAL.LastClosingSupplier(objPR.supplier_id) >= objPR.return_date Then
                Throw New Exception("Last closing date can't be greater than return date")
            End If
            ' The stored return date, not the one in objPR, decides the physical-inventory check;
            ' objPR.return_date is put back only when that check passes.
            Try
                temp = objPR.return_date
                objPR.return_date = GetReturnInvoiceDateTime(objPR)
                Dim dt As New Date
                dt = CommonDAL.LastPhysicalDate(objPR.shop_id)
                If dt.Date >= objPR.return_date.Date Then
                    objPR.BeforeLastPhyAuditDate = True
                    Throw New Exception("Purchase date is less than or equal to the last Physical Inventory implemented." & vbCrLf & "Therefore Purchase Can't be Saved/Updated.")
                End If
                objPR.return_date = temp
                Return (True)
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns True when another return, with a different return_id, already uses ReturnNo for the
    ''' same supplier. The number is sent as a parameter, with Nothing sent as an empty string; the
    ''' ids are written into the SQL text. Any exception is swallowed and the function returns its
    ''' default, False, so a failing query reports no duplicate.
    ''' </summary>
    Private Function funDuplicateReturnNo(ByVal ReturnID As Double, ByVal ReturnNo As String, ByVal SupplierID As Integer) As Boolean
        Dim Sql As String
        Dim con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim MyReader As SqlDataReader
        Try
            Sql = "SELECT return_id from tblSuppPurchaseReturn Where (return_id <> '" & ReturnID & "') And (return_no=@ReturnNo) And (Supplier_id=" & SupplierID & ")"
            ' Only HasRows is checked; no row is read, and the Using block closes the reader
            ' either way.
            MyReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, New SqlParameter() {New SqlParameter("@ReturnNo", If(ReturnNo, ""))})
            Using MyReader
                If MyReader.HasRows Then
                    funDuplicateReturnNo = True
                Else
                    funDuplicateReturnNo = False
                End If
            End Using
        Catch ex As Exception
        End Try
    End Function
#End Region
#Region "Add/Update/Delete"
    ''' <summary>
    ''' Standalone entry point. It opens a connection, starts a transaction and runs the
    ''' transactional Add overload, committing only if that overload returns without throwing. Any
    ''' exception rolls back and is rethrown, and Finally closes the connection on both paths.
    ''' </summary>
    Public Function Add(ByVal objPR As Model.SuppPurchaseReturn) As Boolean
        Dim Con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Trans As SqlTransaction = Con.BeginTransaction()
        Try
            Add(objPR, Trans)
            Trans.Commit()
            Return True
        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes a return inside the caller's transaction in this order: header (which sets
    ''' objPR.return_id), SQL log, supplier ledger, detail lines with their shop stock, GL voucher,
    ''' activity log. The ledger uses return_id as its TransactionID, so the header insert must come
    ''' first. It never commits; the caller commits or rolls back.
    ''' </summary>
    Public Function Add(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim Assembly As Boolean = False
        Try
            Dim strSql As String
            If Not DatalogEntery Then
                ' Quotes in return_no and comments are doubled, and both strings are trimmed, so
                ' they must not be Nothing. The date is written as yyyy/MM/dd hh:m:ss tt, a
                ' 12-hour clock with AM/PM and unpadded minutes; for example, 2:05:09 PM is
                ' written as 02:5:09 PM. The trailing SELECT SCOPE_IDENTITY() returns the identity
                ' created by this insert, which becomes return_id.
                strSql = "insert into tblSuppPurchaseReturn (shop_id, return_no, return_date,  supplier_id, invoice_id, return_batchno, comments, IsAssembly) " _
            & " values ('" & objPR.shop_id & "',N'" & objPR.return_no.Trim.Replace("'", "''") & "','" & Format(objPR.return_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objPR.supplier_id & "'," & objPR.invoice_id & ",'" & objPR.return_batchno & "',N'" & objPR.comments.Trim.Replace("'", "''") & "', " & Convert.ToByte(objPR.IsAssembly) & ") Select SCOPE_IDENTITY()"
                ' SCOPE_IDENTITY comes back as a decimal and is narrowed to Int32 here.
                objPR.return_id = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql, Nothing))
            Else
                ' With DatalogEntery on, the id is taken from GetMaxID for this shop within the
                ' same transaction and inserted explicitly, so no identity value is read back.
                objPR.return_id = New DAL.DALReports().GetMaxID("tblSuppPurchaseReturn", "return_id", objPR.shop_id, trans)
                strSql = "insert into tblSuppPurchaseReturn (return_id , shop_id, return_no, return_date,  supplier_id, invoice_id, return_batchno, comments, IsAssembly) " _
           & " values (" & objPR.return_id & " ,  '" & objPR.shop_id & "',N'" & objPR.return_no.Trim.Replace("'", "''") & "','" & Format(objPR.return_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objPR.supplier_id & "'," & objPR.invoice_id & ",'" & objPR.return_batchno & "',N'" & objPR.comments.Trim.Replace("'", "''") & "', " & Convert.ToByte(objPR.IsAssembly) & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing, 0)
            End If

            ' The exact SQL text that was sent is stored in the SQL log entry for the header
            ' table, inside the same transaction.
            objPR.ActivityLog.SQLType = "INSERT"
            objPR.ActivityLog.TableName = "tblSuppPurchaseReturn"
            objPR.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objPR.ActivityLog, trans)

            Dim objSupplierLedger As Model.SupplierLedger = New Model.SupplierLedger
            ' The ledger entry carries return_amount, the new return_id and batch_type as its
            ' transaction type, so return_id must already hold the value assigned by the insert
            ' above.
            objSupplierLedger = FillModelSupplierLedger(objPR)
            Dim comm As CommonDAL = New CommonDAL
            comm.SaveSupplierLedger(objSupplierLedger, trans)

            ' Detail lines share the transaction. A failing shop-inventory update there throws,
            ' and the caller's rollback then also undoes the header, the log and the ledger entry.
            AddDetail(objPR, trans)

            ' Assembly becomes True only when AssemblySupplierID holds non-blank text; a Nothing
            ' value or an error while reading it leaves Assembly False.
            Try
                If Utility.GetSystemConfigurationValue("AssemblySupplierID") IsNot Nothing Then
                    If Utility.GetSystemConfigurationValue("AssemblySupplierID").Trim() <> "" Then
                        Assembly = True
                    Else
                        Assembly = False
                    End If
                End If
            Catch ex As Exception
                Assembly = False
            End Try

            ' With an assembly supplier configured, returns to that supplier get no voucher. Every
            ' other supplier, and every supplier when none is configured, gets a voucher whenever
            ' integrated_with_gl decrypts to 1.
            If Assembly Then
                If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    If Utility.GetSystemConfigurationValue("AssemblySupplierID") <> objPR.supplier_id Then
                        ' funNewGLEntryReturn returns False both when a voucher step is rejected
                        ' and when any exception occurs inside it; here that becomes a rollback
                        ' and a Transaction Failed exception.
                        If Not funNewGLEntryReturn(objPR, trans) Then
                            trans.Rollback()
                            Throw New Exception("Transaction Failed")
                        End If
                    End If
                End If
            Else
                If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    If Not funNewGLEntryReturn(objPR, trans) Then
                        trans.Rollback()
                        Throw New Exception("Transaction Failed")
                    End If
                End If
            End If

            ' Written last, so the activity log row exists only for a save whose earlier steps all
            ' succeeded in this transaction.
            objPR.ActivityLog.FormAction = "Save"
            objPR.ActivityLog.LogRef = objPR.return_batchno
            objPR.ActivityLog.RefType = "Batch No."
            UtilityDAL.BuildActivityLog(objPR.ActivityLog, trans)

            Return True
        Catch exSQL As SqlException
            Throw exSQL
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds a new SupplierLedger from the return. Supplier and Shop are fresh model objects that
    ''' carry only their ids; Amount comes from return_amount, TransactionID from return_id,
    ''' TransactionType from batch_type and TransactionDate from return_date. A new, empty
    ''' ActivityLog is attached, so ledger logging does not reuse the return's log object.
    ''' </summary>
    Private Function FillModelSupplierLedger(ByVal objPR As Model.SuppPurchaseReturn) As Model.SupplierLedger
        Dim objSupplierLedger As Model.SupplierLedger = New Model.SupplierLedger
        Try
            objSupplierLedger.Supplier = New Model.Supplier()
            objSupplierLedger.Supplier.SupplierID = objPR.supplier_id
            objSupplierLedger.Shop = New Model.Shop()
            objSupplierLedger.Shop.ShopID = objPR.shop_id
            objSupplierLedger.Amount = objPR.return_amount
            objSupplierLedger.TransactionID = objPR.return_id
            objSupplierLedger.TransactionType = objPR.batch_type
            objSupplierLedger.TransactionDate = objPR.return_date
            objSupplierLedger.ActivityLog = New Model.ActivityLog()
            Return objSupplierLedger
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Applies the edited lines of an existing return. Lines listed in DeletedIDs are reversed and
    ''' removed first. Then each line in lstProInventory is updated when a row with its batch, item,
    ''' shop and batch type exists, and inserted otherwise. Every line, new or changed, is logged
    ''' and passed to SaveShopProductionInventory; a False result throws, so the caller rolls back.
    ''' </summary>
    Public Function UpdateDetail(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim temp As String = ""
        Dim savestr As String
        Try
            ' The reversal runs before the loop, so stock for removed items is corrected before
            ' the remaining lines are saved.
            If objPR.DeletedIDs <> "" Then
                funReverseShopInventoryEffect(objPR, trans)
            End If
            For Each proInv As Model.ProductionInventory In objPR.lstProInventory
                ' expiry_date becomes either a quoted literal or the SQL keyword NULL; temp is
                ' used only by the insert branches below.
                If proInv.expiry_date IsNot Nothing Then
                    temp = "'" & proInv.expiry_date & "'"
                Else
                    temp = "NULL"
                End If
                ' Loads the stored quantity and ref number into the Old_ fields before the row is
                ' overwritten, so SaveShopProductionInventory later receives both the old and the
                ' new values.
                SetOldValues(proInv, trans)
                ' One batch holds a COUNT followed by an UPDATE. ExecuteScaler returns the first
                ' value of the first result set, which is the count taken before the update runs;
                ' when no row matches, the UPDATE changes nothing. pro_weight is stored negated
                ' here, so a weight of 2.5 is written as -2.5.
                savestr = "Select Count(*) from tblProductionInventory  where  (batch_no = '" & proInv.Batch_No & "') and (product_item_id = '" & proInv.Product_Item_ID & "') and (shop_id = '" & proInv.shop_id & "')   AND batch_type = '" & objPR.batch_type.ToString() & "'" _
                            & "Update tblProductionInventory set transaction_date = '" & proInv.transaction_date & "' , shop_id = '" & proInv.shop_id & "', product_item_id = '" & proInv.Product_Item_ID & "',  transfer_quantity = '" & proInv.transfer_quantity & "', comments ='" & proInv.comments.Trim.Replace("'", "''") & "', Product_Unit_Price = " & proInv.Product_Unit_Price & ",price=" & proInv.price & ",pro_weight=" & proInv.pro_Weight * -1 & " where  (batch_no = '" & proInv.Batch_No & "') and (product_item_id = '" & proInv.Product_Item_ID & "') and (shop_id = '" & proInv.shop_id & "')   AND batch_type = '" & objPR.batch_type.ToString() & "'"

                Dim result As Integer
                result = CInt(SQLHelper.ExecuteScaler(trans, CommandType.Text, savestr, Nothing))
                ' A count of 0 means the line is new to this return. It is inserted with the full
                ' purchase-style column set, with text fields passed through SqlText; otherwise
                ' the UPDATE in the same batch has already applied the change.
                If result = 0 Then
                    If Not DatalogEntery Then
                        savestr = "insert into tblProductionInventory (transaction_date, shop_id, product_item_id,  transfer_quantity, comments , batch_no, batch_type, Product_Unit_Price,product_ref_no,expiry_date,Product_distcount,product_sampling,product_Scheme,product_batch_no, Purchase_qty, Purchase_Unit, Purchase_factor,Sale_tax,Product_Discount_amount ,Sale_Tax_Amount,Tax_At_Retail_Price,price,pro_Weight) " _
                 & " values ('" & proInv.transaction_date & "','" & proInv.shop_id & "','" & proInv.Product_Item_ID & "','" & proInv.transfer_quantity & "',N'" & proInv.comments.Trim.Replace("'", "''") & "','" & proInv.Batch_No & "',N'" & proInv.batch_type & "'," & proInv.Product_Unit_Price & ",N'" & SqlText(proInv.product_ref_no) & "'," & temp & "," & proInv.Product_distcount & "," & proInv.Product_Sampling & "," & proInv.Product_scheme & ",'" & proInv.Batch_No & "','" & proInv.Purchase_qty & "',N'" & SqlText(proInv.Purchase_Unit) & "','" & proInv.Purchase_factor & "'," & proInv.Sale_Tax & "," & proInv.Product_Discount_amount & "," & proInv.Sale_Tax_Amount & "  ," & proInv.Tax_At_Retail_Price & "," & proInv.price & "," & proInv.pro_Weight & ") "
                    Else
                        ' The explicit-key variant asks GetMaxID for a new Production_inventory_id
                        ' inside the transaction and writes the same columns.
                        savestr = "insert into tblProductionInventory (Production_inventory_id, transaction_date, shop_id, product_item_id,  transfer_quantity, comments , batch_no, batch_type, Product_Unit_Price,product_ref_no,expiry_date,Product_distcount,product_sampling,product_Scheme,product_batch_no, Purchase_qty, Purchase_Unit, Purchase_factor,Sale_tax,Product_Discount_amount ,Sale_Tax_Amount,Tax_At_Retail_Price,price,pro_Weight) " _
                & " values (" & New DAL.DALReports().GetMaxID("tblProductionInventory", "Production_inventory_id", proInv.shop_id, trans) & " ,   '" & proInv.transaction_date & "','" & proInv.shop_id & "','" & proInv.Product_Item_ID & "','" & proInv.transfer_quantity & "',N'" & proInv.comments.Trim.Replace("'", "''") & "','" & proInv.Batch_No & "',N'" & proInv.batch_type & "'," & proInv.Product_Unit_Price & ",N'" & SqlText(proInv.product_ref_no) & "'," & temp & "," & proInv.Product_distcount & "," & proInv.Product_Sampling & "," & proInv.Product_scheme & ",'" & proInv.Batch_No & "','" & proInv.Purchase_qty & "',N'" & SqlText(proInv.Purchase_Unit) & "','" & proInv.Purchase_factor & "'," & proInv.Sale_Tax & "," & proInv.Product_Discount_amount & "," & proInv.Sale_Tax_Amount & "  ," & proInv.Tax_At_Retail_Price & "," & proInv.price & "," & proInv.pro_Weight & ") "
                    End If
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, savestr, Nothing, 0)
                    proInv.ActivityLog.SQLType = "INSERT"
                Else
                    proInv.ActivityLog.SQLType = "UPDATE"
                End If
                proInv.ActivityLog.TableName = "tblProductionInventory"
                ' For an updated line, the logged SQL is the whole COUNT-plus-UPDATE batch, not
                ' just the UPDATE.
                proInv.ActivityLog.SQL = savestr
                UtilityDAL.BuildSQLLog(proInv.ActivityLog, trans)

                ' BeforeLastPhyAuditDate, set on objPR by the validation functions, is passed on
                ' unchanged for every line.
                If Not CommonDAL.SaveShopProductionInventory(proInv, trans, objPR.BeforeLastPhyAuditDate, "", Nothing) Then
                    Throw New Exception("Can't Update Shop Inventory, Transaction Failed")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Doubles single quotes so that a value can sit inside a quoted SQL literal; for example, 5'
    ''' shelf becomes 5'' shelf. Convert.ToString turns Nothing into an empty string, so null fields
    ''' are written as ''.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Normalises a comma-separated id list for an IN clause. Blank pieces are dropped, and the
    ''' rest are trimmed and parsed as Long with the invariant culture, so any non-numeric piece
    ''' throws FormatException. Example: " 12, ,007" becomes "12,7". Input with no numbers yields an
    ''' empty string.
    ''' </summary>
    Private Shared Function IdList(ByVal ids As String) As String
        Dim parts As New System.Collections.Generic.List(Of String)
        For Each part As String In ids.Split(","c)
            If part.Trim() <> "" Then
                parts.Add(Long.Parse(part.Trim(), Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", parts.ToArray())
    End Function
    ''' <summary>
    ''' Undoes the lines removed from a return. It first subtracts each removed item's stored
    ''' transfer_quantity from tblShopProductInventory, then deletes those tblProductionInventory
    ''' rows. The order matters, because the UPDATE reads quantities from the rows that the DELETE
    ''' removes. Any exception is caught and reported only through a False return.
    ''' </summary>
    Private Function funReverseShopInventoryEffect(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim TempQuery As String
            ' The ids pass through IdList before being placed in the IN lists of both statements
            ' below.
            Dim DeletedIDs As String = IdList(objPR.DeletedIDs)

            ' Joins shop stock to the return batch's rows for the removed items. Subtracting the
            ' stored quantity reverses it; for example, a stored -3 raises the shop quantity by 3.
            ' return_batchno is written unquoted, so it is compared as a number, and the shop is
            ' matched through the join on shop_id.
            TempQuery = "UPDATE tblShopProductInventory Set tblShopProductInventory.quantity = tblShopProductInventory.quantity - tblProductionInventory.transfer_quantity From tblShopProductInventory, tblProductionInventory WHERE (tblProductionInventory.Batch_No = " & objPR.return_batchno & ") AND (tblShopProductInventory.shop_id = tblProductionInventory.shop_id) AND (dbo.tblProductionInventory.batch_type = '" & objPR.batch_type & "') AND " & _
                      "  (tblShopProductInventory.Product_Item_ID = tblProductionInventory.Product_Item_ID)  and (tblProductionInventory.Product_Item_ID  in (" & DeletedIDs & "))"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, TempQuery, Nothing, 0)
            objPR.ActivityLog.TableName = "tblShopProductInventory"
            objPR.ActivityLog.SQLType = "UPDATE"
            objPR.ActivityLog.SQL = TempQuery
            UtilityDAL.BuildSQLLog(objPR.ActivityLog, trans)

            ' Deletes only the removed item ids within this shop, batch number and batch type;
            ' lines still on the return stay untouched.
            TempQuery = "Delete from tblProductionInventory where (shop_id = '" & objPR.shop_id & "') and (batch_no = '" & objPR.return_batchno & "') and (Product_Item_ID  in (" & DeletedIDs & ")) AND (dbo.tblProductionInventory.batch_type = '" & objPR.batch_type & "')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, TempQuery, Nothing, 0)
            objPR.ActivityLog.TableName = "tblShopProductInventory"
            objPR.ActivityLog.SQLType = "DELETE"
            objPR.ActivityLog.SQL = TempQuery
            UtilityDAL.BuildSQLLog(objPR.ActivityLog, trans)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts one tblProductionInventory row per line of lstProInventory. After each insert it
    ''' calls SaveShopProductionInventory in the same transaction, and a False result throws so
    ''' nothing of the return is kept. Lines whose transfer_quantity is 0 are skipped entirely: no
    ''' row, no log and no stock change.
    ''' </summary>
    Public Function AddDetail(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim savestr As String
        Try
            For Each proInv As Model.ProductionInventory In objPR.lstProInventory
                If proInv.transfer_quantity = 0 Then
                Else
                    If Not DatalogEntery Then
                        ' shop_id comes from the return header, not from the line. pro_Weight is
                        ' stored negated, Gross_Unit_Price is set equal to Product_Unit_Price, and
                        ' the date uses the same 12-hour yyyy/MM/dd hh:m:ss tt format as the
                        ' header.
                        savestr = "insert into tblProductionInventory (transaction_date, shop_id, product_item_id,  transfer_quantity, comments , batch_no, batch_type,Product_Unit_Price, Purchase_factor,price,pro_Weight,Gross_Unit_Price) " _
                        & " values ('" & Format(proInv.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objPR.shop_id & "','" & proInv.Product_Item_ID & "','" & proInv.transfer_quantity & "',N'" & proInv.comments.Trim.Replace("'", "''") & "','" & proInv.Batch_No & "',N'" & proInv.batch_type & "'," & proInv.Product_Unit_Price & "," & proInv.Purchase_factor & "," & proInv.price & "," & proInv.pro_Weight * -1 & "," & proInv.Product_Unit_Price & ")"
                    Else
                        ' The explicit-key variant calls GetMaxID once per line inside the
                        ' transaction and writes the same columns except Gross_Unit_Price.
                        savestr = "insert into tblProductionInventory (Production_inventory_id, transaction_date, shop_id, product_item_id,  transfer_quantity, comments , batch_no, batch_type,Product_Unit_Price, Purchase_factor,price,pro_Weight) " _
                   & " values (" & New DAL.DALReports().GetMaxID("tblProductionInventory", "Production_inventory_id", proInv.shop_id, trans) & " ,  '" & Format(proInv.transaction_date, "yyyy/MM/dd hh:m:ss tt") & "','" & objPR.shop_id & "','" & proInv.Product_Item_ID & "','" & proInv.transfer_quantity & "',N'" & proInv.comments.Trim.Replace("'", "''") & "','" & proInv.Batch_No & "',N'" & proInv.batch_type & "'," & proInv.Product_Unit_Price & "," & proInv.Purchase_factor & "," & proInv.price & "," & proInv.pro_Weight * -1 & ")"

                    End If
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, savestr, Nothing, 0)
                    proInv.ActivityLog.SQLType = "INSERT"
                    proInv.ActivityLog.TableName = "tblProductionInventory"
                    proInv.ActivityLog.SQL = savestr
                    UtilityDAL.BuildSQLLog(proInv.ActivityLog, trans)
                    ' The shop stock update runs right after each row's insert, so a failure stops
                    ' the loop at that line and the caller rolls back the earlier lines too.
                    If Not CommonDAL.SaveShopProductionInventory(proInv, trans, objPR.BeforeLastPhyAuditDate, "", Nothing) Then
                        Throw New Exception("Can't Update Shop Inventory, Transaction Failed")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Rewrites a return in one transaction: header, SQL log, supplier ledger, detail lines, GL
    ''' voucher when integrated_with_gl decrypts to 1, CommonDAL.proUpdatePrice, then the activity
    ''' log, followed by a commit. Any exception rolls back and is rethrown, and Finally closes the
    ''' connection.
    ''' </summary>
    Public Function Update(ByVal objPR As Model.SuppPurchaseReturn) As Boolean
        Dim Con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim Sql As String
        Con.Open()
        Dim Trans As SqlTransaction = Con.BeginTransaction()
        Try
            ' Only the shop, number, date, batch number and comments are rewritten; supplier_id,
            ' invoice_id and IsAssembly keep their stored values. The row is found by return_id
            ' alone.
            Sql = "update tblSuppPurchaseReturn  set shop_id ='" & objPR.shop_id & "', return_no  = N'" & objPR.return_no.Trim.Replace("'", "''") & "', return_date = '" & Format(objPR.return_date, "yyyy/MM/dd hh:m:ss tt") & "' , return_batchno = '" & objPR.return_batchno & "' , comments = N'" & objPR.comments.Trim.Replace("'", "''") & "' where (return_id = '" & objPR.return_id & "')"
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, Sql, Nothing, 0)
            objPR.ActivityLog.SQLType = "Update"
            objPR.ActivityLog.TableName = "tblSuppPurchaseReturn"
            objPR.ActivityLog.SQL = Sql
            UtilityDAL.BuildSQLLog(objPR.ActivityLog, Trans)

            Dim objSupplierLedger As Model.SupplierLedger = New Model.SupplierLedger
            objSupplierLedger = FillModelSupplierLedger(objPR)
            Dim comm As CommonDAL = New CommonDAL
            ' The ledger is updated from the same mapping used on save, so changes to
            ' return_amount and return_date reach the ledger here.
            comm.UpdateSupplierLedger(objSupplierLedger, Trans)

            ' UpdateDetail runs after the header and ledger, and before the voucher, so the
            ' voucher's line-item credits are computed from the lines as now saved in objPR.
            UpdateDetail(objPR, Trans)

            ' Unlike Add, the voucher update runs for every supplier, with no exception for the
            ' assembly supplier.
            If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                If Not funUpdateGLEntryReturn(objPR, Trans) Then
                    Trans.Rollback()
                    Throw New System.ExecutionEngineException("Transaction Failed")
                End If
            End If
            ' Runs after the detail lines and the voucher, inside the same transaction, so a
            ' failure here also rolls them back.
            CommonDAL.proUpdatePrice(objPR, Trans)

            objPR.ActivityLog.FormAction = "Update"
            objPR.ActivityLog.LogRef = objPR.return_batchno
            objPR.ActivityLog.RefType = "Batch No."
            UtilityDAL.BuildActivityLog(objPR.ActivityLog, Trans)

            Trans.Commit()
            Return (True)

        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Removes a return in one transaction: GL voucher first, then the inventory lines with their
    ''' stock effect, the supplier ledger, and finally the header, followed by the activity log and
    ''' the commit. The voucher lookup reads voucher_id from the header row, so the header must
    ''' still exist when that step runs.
    ''' </summary>
    Public Function Deleted(ByVal objPR As Model.SuppPurchaseReturn) As Boolean
        Dim Con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim Sql As String
        Con.Open()
        Dim Trans As SqlTransaction = Con.BeginTransaction()

        Try
            If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                ' A return with no stored voucher counts as success here, so returns saved without
                ' GL integration can still be deleted.
                If Not funDelGLEntryReturn(objPR.return_id, objPR.shop_id, Trans) Then
                    Trans.Rollback()
                    Throw New Exception("Transaction Failed")
                End If
            End If
            DeleteDetail(objPR, Trans)

            Dim comm As CommonDAL = New CommonDAL
            ' Ledger entries are matched by return_id, shop and the Return transaction type.
            comm.DeleteSupplierLedger(objPR.return_id, Utility.EnumTransactionType.Return.ToString(), objPR.shop_id, Trans)

            ' The header delete matches both return_id and shop_id.
            Sql = "Delete from tblSuppPurchaseReturn where (return_id = '" & objPR.return_id & "') and (shop_id= '" & objPR.shop_id & "')"
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, Sql, Nothing, 0)
            objPR.ActivityLog.SQLType = "DELETE"
            objPR.ActivityLog.TableName = "tblSuppPurchaseReturn"
            objPR.ActivityLog.SQL = Sql
            UtilityDAL.BuildSQLLog(objPR.ActivityLog, Trans)

            objPR.ActivityLog.FormAction = "Delete"
            objPR.ActivityLog.LogRef = objPR.return_batchno
            objPR.ActivityLog.RefType = "Batch No."
            UtilityDAL.BuildActivityLog(objPR.ActivityLog, Trans)

            Trans.Commit()
            Return (True)

        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reverses the stock effect of every line in lstProInventory, then deletes all
    ''' tblProductionInventory rows of this batch, shop and batch type. Unless
    ''' AllowUpdateAvgCostPrice is exactly False, it then refreshes cost prices per line. A False
    ''' from SaveShopProductionInventory throws, so the caller rolls back.
    ''' </summary>
    Public Function DeleteDetail(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSql As String
            Dim tblAvailableStock As DataTable
            ' Only the exact text True loads the stock table: Closing_Inv summed per product item
            ' across all shops. The UniqueConstraint is created as the primary key on
            ' Product_Item_ID; the column lookup matches product_item_id without regard to case,
            ' and the GROUP BY guarantees one row per item. For any other setting,
            ' tblAvailableStock stays Nothing when passed below.
            If Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") = "True" Then
                strSql = "Select product_item_id, sum(Closing_Inv) as AvailableQty  from tblshopproductinventory group by product_item_id order by product_item_id"
                Dim rptDAL As DALReports = New DALReports
                tblAvailableStock = rptDAL.GetDataTable(strSql, trans, CommandType.Text)
                Dim uc As New UniqueConstraint("PID", tblAvailableStock.Columns("Product_Item_ID"), True)
                tblAvailableStock.Constraints.Add(uc)
            End If

            For Each proInv As Model.ProductionInventory In objPR.lstProInventory
                ' Old_ values are loaded before the batch delete below, since after it the stored
                ' rows can no longer be read.
                SetOldValues(proInv, trans)
                If Not CommonDAL.SaveShopProductionInventory(proInv, trans, objPR.BeforeLastPhyAuditDate, "Delete", tblAvailableStock) Then
                    Throw New Exception("Can't Update Shop Inventory, Transaction Failed")
                End If
            Next
            ' Removes every line of the batch at once, including any that are not present in
            ' lstProInventory.
            strSql = "Delete from tblProductionInventory  where  (batch_no = '" & objPR.return_batchno & "') and (shop_id = '" & objPR.shop_id & "') and (batch_type = '" & objPR.batch_type & "')"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing, 0)
            objPR.ActivityLog.SQLType = "Delete"
            objPR.ActivityLog.TableName = "tblProductionInventory"
            objPR.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objPR.ActivityLog, trans)
            ' This test differs from the one above: any value other than False, including a
            ' missing one, runs UpdateCostPrice, even when no stock table was loaded.
            If Utility.GetSystemConfigurationValue("AllowUpdateAvgCostPrice") <> "False" Then
                For Each proInv As Model.ProductionInventory In objPR.lstProInventory
                    CommonDAL.UpdateCostPrice(proInv, trans)
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "Get All/Detail"
    ''' <summary>
    ''' Lists returns with the supplier name, the returned quantity (transfer_quantity summed over
    ''' the batch's Return rows for the shop) and the amount from tblSupplierAccounts. strCondition
    ''' is appended as raw SQL after the joins, so it must carry its own WHERE or ORDER BY keyword;
    ''' when it is empty, every joined row is returned.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim Sql As String
        Dim da As SqlDataAdapter

        Try
            ' tblSupplierAccounts and tblDefSuppliers are inner-joined, so a return without a
            ' ledger row or without a supplier row is not listed. A missing invoice, or no Return
            ' rows, only leaves those columns null.
            Sql = " SELECT     tblSuppPurchaseReturn.return_id, tblSuppPurchaseReturn.return_no AS [Return No], tblSuppPurchaseReturn.return_date AS [Return Date], " & _
                    " RetQty.ReturnQty, tblSupplierAccounts.amount AS [Return Amount], tblSuppPurchaseReturn.invoice_id," & _
                    " tblSuppPurchaseReturn.return_batchno AS [Ret. Batch No], " & _
                    " tblSupplierInvoice.invoice_no AS [Invoice No], tblSupplierInvoice.invoice_date AS [Invoice Date], tblSupplierInvoice.batch_no, " & _
                    " tblSupplierInvoice.invoice_amount + ISNULL(tblSupplierInvoice.adjustment_amount, 0) AS [Invoice Amount], tblSuppPurchaseReturn.supplier_id, " & _
                    " tblSuppPurchaseReturn.comments, tblSuppPurchaseReturn.IsAssembly, tblDefSuppliers.field_name AS SupplierName " & _
                    " FROM         tblDefSuppliers INNER JOIN " & _
                          " tblSuppPurchaseReturn INNER JOIN " & _
                          " tblSupplierAccounts ON tblSuppPurchaseReturn.return_id = tblSupplierAccounts.transaction_id AND  " & _
                          " tblSuppPurchaseReturn.shop_id = tblSupplierAccounts.shop_id ON tblDefSuppliers.supplier_id = tblSuppPurchaseReturn.supplier_id LEFT OUTER JOIN " & _
                          " tblSupplierInvoice ON tblSuppPurchaseReturn.invoice_id = tblSupplierInvoice.invoice_id LEFT OUTER JOIN " & _
                          "(SELECT shop_ID, batch_no, SUM(transfer_quantity) AS ReturnQty FROM tblProductionInventory WHERE batch_type= 'Return' GROUP BY shop_ID, batch_no) RetQty" & _
                          " ON tblSuppPurchaseReturn.return_batchno = RetQty.batch_no AND tblSuppPurchaseReturn.shop_id = RetQty.shop_id " & _
                          strCondition & ""

            ' The adapter opens and closes its own connection from the connection string, so this
            ' read is not part of any transaction.
            da = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Loads the lines of a Purchase batch at one shop, with product, size and colour codes and the
    ''' open price row (end_date null), shaped as return grid columns. Only products with status 1
    ''' appear, and BatchNo is sent as a parameter, with Nothing sent as an empty string.
    ''' </summary>
    Public Function GetDetail(ByVal BatchNo As String, ByVal shop_id As Integer) As DataTable
        Dim sqlAdapter As SqlDataAdapter
        Dim Sql As String
        Dim dt As DataTable
        Try
            Sql = "SELECT   dbo.tblProductionInventory.transaction_date, dbo.tblProductionInventory.Product_Item_ID, dbo.tblProductItem.product_id AS Product_Id, " & _
                       "     dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + tbldefCombinitions.field_code AS Product, " & _
                       "     dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], " & _
                       "     dbo.tbldefCombinitions.field_name AS [Color], dbo.tblDefProductPrice.product_price AS RPrice, dbo.tblProductionInventory.Product_Unit_Price AS [Rate], dbo.tblProductionInventory.transfer_quantity AS [Return Qty], (dbo.tblProductionInventory.transfer_quantity * dbo.tblProductionInventory.Product_Unit_Price) AS [Return Amount], dbo.tblDefSizes.size_id AS Size_ID, dbo.tbldefCombinitions.combinition_id AS [Color ID], " & _
                       "     dbo.tblProductionInventory.Comments, dbo.tblDefProducts.Product_number, dbo.tblDefSizes.field_code As [Size Code], dbo.tbldefCombinitions.field_code AS [Color Code], dbo.tblDefProducts.Cost_Type AS CostType, 0 AS IsUserDefine, " & _
                       "     dbo.tblProductionInventory.pro_Weight, 'Delete' AS [Delete], " & _
                  "   dbo.tblProductionInventory.product_batch_no, dbo.tblProductionInventory.expiry_date, " & _
                       "     dbo.tblProductionInventory.product_ref_no, dbo.tblProductionInventory.Product_distcount AS Discount, " & _
                       "     dbo.tblProductionInventory.Product_Sampling, dbo.tblProductionInventory.Product_scheme, dbo.tblProductionInventory.Purchase_factor AS Factor, " & _
                       "     dbo.tblProductionInventory.Purchase_Unit AS Unit, dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.Sale_Tax, " & _
                   "   dbo.tblProductionInventory.Product_Discount_amount, dbo.tblProductionInventory.Sale_Tax_Amount, " & _
                       "     ISNULL(dbo.tblProductionInventory.Tax_At_Retail_Price, 0) AS Tax_At_Retail_Price " & _
                       " FROM         dbo.tblDefSizes INNER JOIN " & _
                       "     dbo.tblDefProducts INNER JOIN " & _
                       "     dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                       "     dbo.tbldefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tbldefCombinitions.combinition_id ON " & _
                       "     dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN " & _
                       "     dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID INNER JOIN " & _
                       "     dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                       " WHERE     (dbo.tblDefProducts.status = 1) AND (dbo.tblProductionInventory.shop_id = '" & shop_id & "') AND (dbo.tblProductionInventory.Batch_No = @BatchNo) AND " & _
                       "   (dbo.tblProductionInventory.batch_type = '" & Utility.EnumTransactionType.Purchase.ToString() & "') AND  (dbo.tblDefProductPrice.end_date IS NULL) "
            sqlAdapter = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            sqlAdapter.SelectCommand.Parameters.AddWithValue("@BatchNo", If(BatchNo, ""))
            dt = New DataTable
            sqlAdapter.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds one grid row for a product picked by product, size and colour codes, priced by a cost
    ''' looked up first. The row has a quantity of 1, with Rate and Return Amount both equal to that
    ''' cost rounded to gintAmountRound decimals, and zeros or blanks in the remaining purchase
    ''' columns. The retail price row must be in effect on dtDate, newest end_date first.
    ''' </summary>
    Public Function GetDetail(ByVal SKU As String, ByVal product_item_id As Integer, ByVal product_id As String, ByVal size_code As String, ByVal color_code As String, ByVal dtDate As Date, ByVal shop_id As Integer, Optional ByVal invoice_no As Integer = 0, Optional ByVal strCondition As String = "") As DataTable


        Dim sqlAdapter As SqlDataAdapter
        Dim Cost As Double = 0
        Try
            Dim Sql As String
            Dim dt As DataTable
            Try
                ' With is_weighted_price on, the grouping by production_inventory_id in descending
                ' order puts the most recent Purchase or Return row for the item first, and
                ' ExecuteScaler takes its price. Each group holds one row, so MAX only turns a
                ' null price into 0.
                If (Utility.GetSystemConfigurationValue("is_weighted_price")) Then ' If setting is on, will get latest batch cost price
                    Sql = "SELECT     MAX(ISNULL(Product_Unit_Price, 0)) AS Product_Unit_Price " & _
                            " FROM         tblProductionInventory WHERE     (Product_Item_ID = " & product_item_id & ") AND (batch_type IN ('" & Utility.EnumTransactionType.Purchase.ToString() & "', '" & Utility.EnumTransactionType.Return.ToString() & "')) " & _
                            " GROUP BY production_inventory_id " & _
                            " ORDER BY production_inventory_id DESC"

                    Cost = CDbl(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Sql, Nothing))
                End If
                ' A zero from the first query, or the setting being off, falls back to the item's
                ' Avg_Cost_Price.
                If Cost = 0 Then
                    Sql = "SELECT     Avg_Cost_Price " & _
                        " FROM         tblProductItem WHERE     (Product_Item_ID = " & product_item_id & ")  "
                    Cost = CDbl(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Sql, Nothing))
                End If


                ' Cost is written into the SQL as a numeric literal, while the SKU, product id,
                ' size code and colour code are parameters. Colours are matched through a subquery
                ' of the colours used by the product, joined on colour code.
                Sql = " SELECT     TOP 100 PERCENT GetDate() AS transaction_date, y.product_item_id AS [Product_Item_Id], y.product_id AS [Product_Id], @SKU as Product, y.product_name [Product Name], " & _
                      "            y.field_code AS [Size], z.field_name AS [Color], y.product_price AS [RPrice], Convert(Numeric(9, " & Utility.gintAmountRound & ")," & Cost & ") AS Rate, 1.00 AS [Return Qty], " & _
                      "            Convert(Numeric(9, " & Utility.gintAmountRound & ")," & Cost & ") AS [Return Amount], y.Size_ID AS [Size_ID], z.combinition_id AS [Color_ID], '' AS Comments ," & _
                      "            y.Product_number AS [Product Number], y.field_code AS [Size Code], " & _
                      "            z.field_code AS [Color Code], y.CostType AS [Cost Type], y.IsUserDefine, 0 AS pro_weight , 'Delete' AS [Delete], " & _
                      "            '' AS product_batch_no, '2050-12-12' AS expiry_date, " & _
                      "            '' AS product_ref_no, 0 AS Discount,  " & _
                      "            0 AS Product_Sampling, 0 AS Product_scheme, 0 AS Factor,  " & _
                      "            '' AS Unit, 0 AS Purchase_qty, 0 AS Sale_Tax, " & _
                      "            0 AS Product_Discount_amount, 0 AS Sale_Tax_Amount, " & _
                      "            0 AS Tax_At_Retail_Price " & _
                      " FROM         (SELECT     tblDefProducts.status, Cost_type AS CostType, IsUserDefine, tblProductItem.product_item_id, tblDefProducts.product_id, tblDefProducts.Product_number, " & _
                      "                 tblProductItem.Size_ID, tblDefSizes.field_name, tblDefSizes.field_code, tblDefCombinitions.field_code AS color_code, " & _
                      "                 tblProductItem.Combinition_ID, tblDefProductPrice.product_price, " & _
                      "            tblDefProductPrice.end_date, tblDefProductPrice.start_date, " & _
                      "            tblDefProducts.item_name AS product_name  " & _
                      "              FROM          tblDefProducts INNER JOIN " & _
                      "                 tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                      "                 tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN " & _
                      "                 tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                      "                 tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " & _
                      "              WHERE      tblDefProducts.product_id = @product_id ) y INNER JOIN  " & _
                      " (SELECT     combinition_id, field_code, field_name  " & _
                      "  FROM         dbo.tblDefCombinitions WHERE     (combinition_id IN (SELECT DISTINCT combinition_id " & _
                      "   FROM tblProductItem   WHERE      product_id = @product_id))) z ON y.color_code = z.field_code  " & _
                      "  WHERE     (y.field_code = @size_code) AND (z.field_code = @color_code) " & _
                      "And    ((convert(datetime,'" & dtDate.ToString("dd/MMM/yyyy") & "',102) >= Start_Date      and convert(datetime,'" & dtDate.ToString("dd/MMM/yyyy") & "',102) <= End_date and end_date is not null)      OR (convert(datetime,'" & dtDate.ToString("dd/MMM/yyyy") & "',102) >= Start_Date and End_Date is null)) And y.status=1 ORDER BY y.end_date DESC "

                sqlAdapter = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
                ' Each parameter turns Nothing into an empty string, which then matches no
                ' product, size or colour, rather than raising an error.
                sqlAdapter.SelectCommand.Parameters.AddWithValue("@SKU", If(SKU, ""))
                sqlAdapter.SelectCommand.Parameters.AddWithValue("@product_id", If(product_id, ""))
                sqlAdapter.SelectCommand.Parameters.AddWithValue("@size_code", If(size_code, ""))
                sqlAdapter.SelectCommand.Parameters.AddWithValue("@color_code", If(color_code, ""))
                dt = New DataTable
                sqlAdapter.Fill(dt)
                Return dt
            Catch sqlEx As SqlException
                Throw sqlEx
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            sqlAdapter = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reloads a saved return's lines (batch_type Return) for a shop and batch, with positive
    ''' quantities. ABS is applied to transfer_quantity and pro_Weight, so a stored -4 shows as 4,
    ''' and Return Amount is the unit price times 4. The retail price row used is the one in effect
    ''' on dtDate.
    ''' </summary>
    Public Function RetrieveRecord(ByVal ShopID As Integer, ByVal BatchNo As Double, ByVal dtDate As Date) As DataTable

        Dim sqlAdapter As SqlDataAdapter
        Try
            Dim Sql As String
            Dim Product As String
            Dim dt As DataTable
            Try

                ' IIf converts the product_code_only setting to Boolean. When true, only the
                ' product number is shown; otherwise number, size and colour codes are joined with
                ' hyphens, as in P10-M-RD. A setting that cannot be converted to Boolean throws
                ' here.
                Product = " dbo.tblDefProducts.Product_number " & _
                  IIf(Utility.GetSystemConfigurationValue("product_code_only"), "", "+ '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code")
                Sql = "SELECT     dbo.tblProductionInventory.transaction_date, dbo.tblProductionInventory.Product_Item_ID, dbo.tblProductItem.Product_ID,  " & _
                      Product & " AS Product, " & _
                      "  dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS Color, " & _
                      "  dbo.tblDefProductPrice.product_price AS RPrice, dbo.tblProductionInventory.Product_Unit_Price AS Rate, " & _
                      "  ABS(dbo.tblProductionInventory.transfer_quantity) AS [Return Qty], " & _
                      "  dbo.tblProductionInventory.Product_Unit_Price * ABS(dbo.tblProductionInventory.transfer_quantity) AS [Return Amount], dbo.tblDefSizes.size_id AS Size_ID, " & _
                      "  dbo.tblDefCombinitions.combinition_id AS Color_ID, dbo.tblProductionInventory.Comments, dbo.tblDefProducts.Product_number AS [Product Number], " & _
                      "  dbo.tblDefSizes.field_code AS [Size Code], dbo.tblDefCombinitions.field_code AS [Color Code], dbo.tblDefProducts.Cost_Type AS CostType, " & _
                      "  0 AS IsUserDefine, ABS(ISNULL(dbo.tblProductionInventory.pro_Weight, 0)) AS pro_Weight, 'Delete' AS [Delete], " & _
                      "  dbo.tblProductionInventory.product_batch_no, dbo.tblProductionInventory.expiry_date, dbo.tblProductionInventory.product_ref_no, " & _
                      "  dbo.tblProductionInventory.Product_distcount AS Discount, dbo.tblProductionInventory.Product_Sampling, dbo.tblProductionInventory.Product_scheme, " & _
                      "  dbo.tblProductionInventory.Purchase_factor AS Factor, dbo.tblProductionInventory.Purchase_Unit AS Unit, dbo.tblProductionInventory.Purchase_qty, " & _
                      "  dbo.tblProductionInventory.Sale_Tax, dbo.tblProductionInventory.Product_Discount_amount, dbo.tblProductionInventory.Sale_Tax_Amount, " & _
                      " ISNULL(dbo.tblProductionInventory.Tax_At_Retail_Price, 0) AS Tax_At_Retail_Price " & _
                      " FROM         dbo.tblDefSizes INNER JOIN " & _
                      "  dbo.tblDefProducts INNER JOIN " & _
                      "  dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                      "  dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id ON  " & _
                      " dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN " & _
                      "  dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID INNER JOIN " & _
                      "  dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                      " WHERE     (dbo.tblDefProducts.status = 1) AND (dbo.tblProductionInventory.shop_id = '" & ShopID & "') AND (dbo.tblProductionInventory.Batch_No = '" & BatchNo & "') AND " & _
                      "  (dbo.tblProductionInventory.batch_type = '" & Utility.EnumTransactionType.Return.ToString() & "') " & _
                      "And    ((convert(datetime,'" & dtDate.ToString("dd/MMM/yyyy") & "',102) >= Start_Date      and convert(datetime,'" & dtDate.ToString("dd/MMM/yyyy") & "',102) <= End_date and end_date is not null)      OR (convert(datetime,'" & dtDate.ToString("dd/MMM/yyyy") & "',102) >= Start_Date and End_Date is null )) "

                sqlAdapter = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
                dt = New DataTable
                sqlAdapter.Fill(dt)
                Return dt
            Catch sqlEx As SqlException
                Throw sqlEx
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            sqlAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads a saved return batch in the purchase-matrix column layout. blnMatrix forces the bare
    ''' product number; otherwise product_code_only decides, as in RetrieveRecord. Only open price
    ''' rows (end_date null) are joined, and only Return rows are read.
    ''' </summary>
    Public Function RetrieveRecord_Matrix(ByVal ShopID As Integer, ByVal BatchNo As Double, Optional ByVal blnMatrix As Boolean = False) As DataTable

        Dim sqlAdapter As SqlDataAdapter
        Try
            Dim Sql As String
            Dim Product As String
            Dim dt As DataTable
            Try

                If blnMatrix = True Then
                    Product = " dbo.tblDefProducts.Product_number "
                Else
                    Product = " dbo.tblDefProducts.Product_number " & _
                  IIf(Utility.GetSystemConfigurationValue("product_code_only"), "", "+ '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code")
                End If

                ' N Rate is unit price minus discount amount plus sales-tax amount: 100 − 10 + 5 =
                ' 95. Pack Qty uses Purchase_qty unless it is null or 0, then transfer_quantity,
                ' always as an absolute value. Total Amt uses ISNULL(Purchase_qty,
                ' transfer_quantity) without ABS: with Purchase_qty null and a stored -3 it is -3
                ' × 95 = -285, while a Purchase_qty of 0 gives 0. Net Cost PU starts from
                ' Gross_Unit_Price and adds Total_Expanse_PerUnit.
                Sql = "SELECT     dbo.tblProductionInventory.transaction_date, dbo.tblProductionInventory.Product_Item_ID, dbo.tblDefProducts.product_id, " & _
                      "                       " & Product & " AS Product, " & _
                      "                       dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS Color,  " & _
                      "                      isNULL(dbo.tblProductionInventory.Purchase_Unit, 'Pcs') AS Unit, dbo.tblDefProductPrice.product_price AS [R Price], " & _
                      "                       isNULL(dbo.tblProductionInventory.Purchase_factor, 1) AS [Qty/Unit], " & _
                      "                       dbo.tblDefProductPrice.product_price * isNULL(dbo.tblProductionInventory.Purchase_factor, 1) AS [RP Unit], " & _
                      "                       dbo.tblProductionInventory.Product_Unit_Price  AS Rate, " & _
                      "                      dbo.tblProductionInventory.Product_distcount AS [Disc%], " & _
                      "                       dbo.tblProductionInventory.Product_Discount_amount   AS [Disc Amt], " & _
                      "                      dbo.tblProductionInventory.Sale_Tax AS [ST%], " & _
                      "                       dbo.tblProductionInventory.Sale_Tax_Amount   AS [ST Amt], " & _
                      "                       (dbo.tblProductionInventory.Product_Unit_Price - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) +  isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0)) AS [N Rate], " & _
                      "                       IsNULL(Total_Expanse_PerUnit, 0 ) as [Other Cost] ," & _
                      "                       ( (dbo.tblProductionInventory.Gross_Unit_Price - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) +  isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0)) + IsNULL(Total_Expanse_PerUnit, 0 ) ) as [Net Cost PU],  1 AS [Order Qty], " & _
                      "                       0 AS [Received Qty], 1 AS [Balance Qty], ABS(case when (tblProductionInventory.Purchase_qty is null or tblProductionInventory.Purchase_qty = 0) then  tblProductionInventory.transfer_quantity else tblProductionInventory.Purchase_qty end) AS [Pack Qty], " & _
                      "                       (isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) * (isNULL(dbo.tblProductionInventory.Product_Unit_Price, 0) - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) +  isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0))) " & _
                      "                       AS [Total Amt], dbo.tblProductionInventory.Product_Sampling AS Sampling, dbo.tblProductionInventory.Product_scheme AS Scheme, " & _
                      "                       dbo.tblProductionInventory.Product_Sampling + dbo.tblProductionInventory.Product_scheme AS FOC, " & _
                      "                                                " & _
                      "                       (isNULL(dbo.tblProductionInventory.Purchase_factor, 1)) + isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) AS [Total Qty], " & _
                      "                       tblProductionInventory.Product_Unit_Price  AS [Cost Price], " & _
                      "                       dbo.tblProductionInventory.transfer_quantity AS [Unit Qty], dbo.tblProductionInventory.product_batch_no AS [Product Batch No], " & _
                      " Convert(varchar(10), dbo.tblProductionInventory.expiry_date, 103) AS [Expiry Date], " & _
                      " dbo.tblProductionInventory.comments AS Comments, 'Delete' AS [Delete], " & _
                      "                       dbo.tblProductionInventory.product_ref_no AS [FOC Qty], dbo.tblDefProducts.Cost_Type AS [Product Cost Type], " & _
                      "                       ISNULL(dbo.tblProductionInventory.Tax_At_Retail_Price, 0) AS [Tax At Retail Price], dbo.tblProductionInventory.pro_Weight AS [Count]  " & _
                      " FROM         dbo.tblDefSizes INNER JOIN " & _
                      "                       dbo.tblDefProducts INNER JOIN " & _
                      "                       dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                      "                       dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id ON  " & _
                      "                      dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN " & _
                      "                       dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID INNER JOIN " & _
                      "                       dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                      " WHERE     (dbo.tblDefProducts.status = 1) AND (dbo.tblProductionInventory.shop_id = '" & ShopID & "') AND (dbo.tblProductionInventory.Batch_No = '" & BatchNo & "') AND " & _
                      "                       (dbo.tblDefProductPrice.end_date IS NULL) and tblproductioninventory.Batch_Type = '" & Utility.EnumTransactionType.Return.ToString() & "'"

                sqlAdapter = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
                dt = New DataTable
                sqlAdapter.Fill(dt)
                Return dt
            Catch sqlEx As SqlException
                Throw sqlEx
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            sqlAdapter = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Shared lookup of one supplier's invoice by its number. InvoiceNo is a parameter, with
    ''' Nothing sent as an empty string. Returns the invoice id, number, amount, date, batch number
    ''' and adjustment, or an empty table when nothing matches.
    ''' </summary>
    Public Shared Function GetInvoiceDetail(ByVal InvoiceNo As String, ByVal SupplierID As Integer) As DataTable
        Dim dt As New DataTable
        Dim sqlAdapter As SqlDataAdapter
        Dim Sql As String
        Dim temp As DataTable
        Try

            Sql = "select invoice_id, invoice_no, invoice_amount ,invoice_date, batch_no,adjustment_amount from tblSupplierInvoice where (invoice_no= @InvoiceNo) and " & _
                  " (supplier_id= '" & SupplierID & " ') "
            sqlAdapter = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            sqlAdapter.SelectCommand.Parameters.AddWithValue("@InvoiceNo", If(InvoiceNo, ""))
            temp = New DataTable
            sqlAdapter.Fill(dt)
            Return dt

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists a supplier's invoices at one shop dated strictly after the supplier's last closing
    ''' date. A non-empty Type keeps only invoices whose Purchase lines all belong to a single
    ''' distinct product line item, and drops any invoice numbered ClosingInv. The returned table is
    ''' named after the tblSupplierInvoice hash-table key constant.
    ''' </summary>
    Public Function GetInvoices(ByVal Supplier_ID As Integer, ByVal ShopID As Integer, Optional ByVal Type As String = "") As DataTable
        Dim sqlAdapter As SqlDataAdapter
        Dim Sql As String
        Try

            Dim dt As DataTable
            Try
                If Type = "" Then
                    Sql = " select invoice_id, invoice_no, invoice_amount,invoice_date,adjustment_amount from tblSupplierInvoice " & _
                        " where supplier_id = '" & Supplier_ID & "' and shop_id = '" & ShopID & "'" & _
                        " AND (invoice_date > CONVERT(DATETIME, '" & CommonDAL.LastClosingSupplier(Supplier_ID).ToString(Utility.gstrInsertionDateFormat) & "', 102)) "
                Else
                    ' The line-item count is grouped per invoice; HAVING COUNT(DISTINCT
                    ' line_item_id) = 1 keeps an invoice only when every product on it shares one
                    ' line item. The closing-date filter is applied both inside the count and on
                    ' the outer rows.
                    Sql = "select S.invoice_id, S.invoice_no, S.invoice_amount, S.invoice_date, S.adjustment_amount from tblSupplierInvoice S " & _
                        " Inner join (SELECT COUNT(Distinct Products.line_item_id) AS LineItemID, Supp_Inv.invoice_id  FROM tblProductionInventory AS Production " & _
                        "INNER JOIN  tblProductItem AS Prd_Item ON Production.Product_Item_ID = Prd_Item.Product_Item_ID " & _
                        "INNER JOIN  tblDefProducts AS Products ON Prd_Item.Product_ID = Products.product_id " & _
                        "INNER JOIN  tblSupplierInvoice AS Supp_Inv ON Production.shop_id = Supp_Inv.shop_id AND Production.Batch_No = Supp_Inv.batch_no " & _
                        " Where production.batch_type= 'Purchase' and Supp_Inv.Supplier_id = '" & Supplier_ID & "' and Supp_Inv.shop_id = '" & ShopID & "'" & _
                        " AND (Supp_Inv.invoice_date > CONVERT(DATETIME, '" & CommonDAL.LastClosingSupplier(Supplier_ID).ToString(Utility.gstrInsertionDateFormat) & "', 102)) " & _
                        " GROUP BY  Supp_Inv.invoice_id having COUNT(Distinct Products.line_item_id) = 1) LineItemCount on S.Invoice_ID = LineItemCount.invoice_id " & _
                        " where s.invoice_no <> 'ClosingInv' and S.supplier_id = '" & Supplier_ID & "' and S.shop_id = '" & ShopID & "' AND (s.invoice_date > CONVERT(DATETIME, '" & CommonDAL.LastClosingSupplier(Supplier_ID).ToString(Utility.gstrInsertionDateFormat) & "', 102)) "
                End If


                sqlAdapter = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
                dt = New DataTable(Utility.EnumHashTableKeyConstants.tblSupplierInvoice.ToString())
                sqlAdapter.Fill(dt)
                Return dt
            Catch sqlEx As SqlException
                Throw sqlEx
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            sqlAdapter = Nothing
        End Try
    End Function
#End Region
#Region "General Ledger"
    ''' <summary>
    ''' Posts a new PV voucher for a return through the shared objIntegration: master first, then
    ''' the detail lines from funDetailInsertionReturn on the same instance, then
    ''' objIntegration.Update_SuppPurRet. A return_amount of 0 posts nothing and counts as success.
    ''' Any step returning False, or any exception (swallowed by the empty Catch), makes the
    ''' function return False.
    ''' </summary>
    Private Function funNewGLEntryReturn(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim blnResult As Boolean
        Try
            ' A fresh IntegrationDAL for each voucher, stored in the field so that
            ' funDetailInsertionReturn works on the same master.
            objIntegration = New IntegrationDAL
            If objPR.return_amount = 0 Then
                Return True
            End If
            objIntegration.strVType = "PV"
            objIntegration.ShopId = objPR.shop_id
            objIntegration.GLShopCode = objIntegration.funGetShopConfigValue("gl_shop_code")
            objIntegration.VoucherDate = objPR.return_date
            objIntegration.DueDate = objPR.return_date
            objIntegration.Mode = "Save"
            ' The master comment carries the return number with quotes doubled, and the comments
            ' as given.
            objIntegration.Comments = "Purchase Return No: " & objPR.return_no.Replace("'", "''") & ", Description: " & objPR.comments
            blnResult = objIntegration.funSaveVoucherMaster(trans)
            If blnResult = False Then
                Return False
            End If
            ' Details are saved only after the master has succeeded; a failure here returns False,
            ' and Add then rolls back the master as well.
            If funDetailInsertionReturn(objPR, trans) = False Then
                Return False
            End If
            If objIntegration.Update_SuppPurRet(trans) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Voucher id of the return being updated or deleted. proSetVoucherIDs sets it and the caller
    ''' reads it right after; 0 means the return has no voucher.
    ''' </summary>
    Dim m_Voucher_id As Long
    ''' <summary>
    ''' Shared by the GL functions. funNewGLEntryReturn, funUpdateGLEntryReturn and
    ''' funDelGLEntryReturn each replace it before use, and the detail functions rely on the master
    ''' the caller has just set on it.
    ''' </summary>
    Dim objIntegration As IntegrationDAL = New IntegrationDAL()
    ''' <summary>
    ''' Adds the voucher detail lines. One debit goes to the supplier's GL account for the absolute
    ''' return_amount, balanced by credits either to the stock value account (one line, same amount)
    ''' or, in line-item mode, one line per distinct product line item valued at quantity × unit
    ''' price. Totals are compared after rounding to gintAmountRound. Example: return_amount -250
    ''' with line item A at 2 × 50 and B at 3 × 50 gives a debit of 250 and credits of 100 and 150.
    ''' </summary>
    Private Function funDetailInsertionReturn(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim intGLLineItem As Integer = 0
        Dim blnResult2 As Boolean
        Dim strOriginalLI As String = String.Empty
        Dim dblRD As Double = 0
        Dim dblCD As Double = 0
        Try
            ' A supplier without a positive GL account id stops the voucher with a message box and
            ' a False result, before any detail is written.
            Dim GLSupplierID As Integer = objIntegration.funGetSupplierID(trans, objPR.supplier_id)
            ' gl_acc_stock_value_account is converted to Integer implicitly; it is checked for
            ' validity only when the stock-value branch is taken.
            Dim GLStockID As Integer = Utility.GetSystemConfigurationValue("gl_acc_stock_value_account")
            If GLSupplierID <= 0 Then
                MsgBox("GL Supplier Account is invalid", MsgBoxStyle.Information)
                Return False
            End If
            objIntegration.dtlCode = GLSupplierID
            ' Math.Abs makes the debit positive whatever sign return_amount carries; dblRD
            ' collects it for the balance check at the end.
            objIntegration.dr_Amount = Math.Abs(objPR.return_amount)
            objIntegration.cr_Amount = 0
            If objPR.comments.Trim.Length > 0 Then
                objIntegration.Comments = objPR.comments & ",PR#: " & objPR.return_no.Replace("'", "''")
            Else
                objIntegration.Comments = "PR#:" & objPR.return_no.Replace("'", "''")
            End If
            objIntegration.Mode = "Save"
            dblRD += objIntegration.dr_Amount
            blnResult2 = objIntegration.funSaveVoucherDetail(trans)
            If blnResult2 = False Then
                Return False
            End If

            ' Only the exact text False selects a single credit to the stock value account; any
            ' other value, including a missing one, selects line-item-wise credits.
            If Utility.GetSystemConfigurationValue("line_item_wise_integrated") = "False" Then
                If GLStockID <= 0 Then
                    MsgBox("GL Stock Value Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                Dim d_StockValue As Double = objIntegration.funGetStockValue(trans, objPR.return_batchno)
                objIntegration.dtlCode = GLStockID
                objIntegration.dr_Amount = 0
                objIntegration.cr_Amount = Math.Abs(objPR.return_amount)
                If objPR.comments.Trim.Length > 0 Then
                    objIntegration.Comments = objPR.comments & ",PR#: " & objPR.return_no.Replace("'", "''")
                Else
                    objIntegration.Comments = "PR#:" & objPR.return_no.Replace("'", "''")
                End If
                objIntegration.Mode = "Save"
                dblCD += objIntegration.cr_Amount
                blnResult2 = objIntegration.funSaveVoucherDetail(trans)
                If blnResult2 = False Then
                    Return False
                End If

            Else

                Dim ProducLineItemtID As Integer = 0
                Dim dblDetailAmount As Double
                intGLLineItem = 0
                ' Every line's product must map to a GL account through its line item. The first
                ' unmapped line item shows its name and aborts with False before any credit is
                ' written. At least one line is needed, because the leading comma of the built
                ' list is stripped below.
                For Each objProInve As Model.ProductionInventory In objPR.lstProInventory
                    ProducLineItemtID = GetLineItem(trans, objProInve.Product_Item_ID)
                    If Val(LItemMapping(trans, ProducLineItemtID)) <= 0 Then
                        MsgBox("Line Item '" & GetLItemName(trans, ProducLineItemtID) & "' is not mapped", MsgBoxStyle.Information)
                        Return False
                    End If
                    strOriginalLI = strOriginalLI & "," & ProducLineItemtID
                Next
                ' Strips the leading comma, then removes duplicates in first-seen order. For
                ' example, line items 4, 7, 4 give ",4,7,4", then "4,7,4", and finally 4 and 7.
                strOriginalLI = Microsoft.VisualBasic.Right(strOriginalLI, Len(strOriginalLI) - 1)
                Dim arrSplit() As String = Split(strOriginalLI, ",")
                Dim strAdded As New ArrayList
                For intIndex As Integer = 0 To arrSplit.Length - 1
                    If strAdded.Contains(arrSplit(intIndex).Trim) = False Then
                        strAdded.Add(arrSplit(intIndex).Trim)
                    End If
                Next
                Dim arr(strAdded.Count - 1) As String
                strAdded.CopyTo(arr)
                ' One credit per distinct line item. The inner loop sums quantity × unit price
                ' over the lines on that item, for example 2 × 50 + 1 × 30 = 130. Because
                ' cr_Amount is refreshed on every pass, it ends up as the absolute value of the
                ' full total.
                For intIndex As Integer = 0 To arr.Length - 1
                    intGLLineItem = CInt(arr(intIndex))
                    dblDetailAmount = 0
                    For Each objProInve As Model.ProductionInventory In objPR.lstProInventory
                        ProducLineItemtID = GetLineItem(trans, objProInve.Product_Item_ID)
                        If ProducLineItemtID = intGLLineItem Then
                            dblDetailAmount += objProInve.transfer_quantity * objProInve.Product_Unit_Price
                        End If
                        objIntegration.dtlCode = Val(LItemMapping(trans, intGLLineItem))
                        objIntegration.dr_Amount = 0
                        objIntegration.cr_Amount = Math.Abs(dblDetailAmount)
                        If objPR.comments.Trim.Length > 0 Then
                            objIntegration.Comments = objPR.comments & ",PR#: " & objPR.return_no.Replace("'", "''")
                        Else
                            objIntegration.Comments = "PR#:" & objPR.return_no.Replace("'", "''")
                        End If
                        objIntegration.Mode = "Save"
                    Next
                    ' The credit is counted and saved once per line item, after its sum is
                    ' complete.
                    dblCD += objIntegration.cr_Amount
                    blnResult2 = objIntegration.funSaveVoucherDetail(trans)
                    If blnResult2 = False Then
                        Return False
                    End If
                Next
            End If
            ' The supplier debit is compared with the credits actually saved. In line-item mode, a
            ' return_amount that differs from the summed line values fails here;
            ' funNewGLEntryReturn swallows the exception and returns False, so Add reports
            ' Transaction Failed instead of this message.
            If Math.Round(dblRD, Utility.gintAmountRound) <> Math.Round(dblCD, Utility.gintAmountRound) Then
                funDetailInsertionReturn = False
                Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing voucher of a return. It looks up the voucher_id and returns True with
    ''' no change when there is none; otherwise it re-saves the master in Update mode on a fresh
    ''' objIntegration, then rewrites the detail lines. Exceptions propagate to Update, which rolls
    ''' back.
    ''' </summary>
    Private Function funUpdateGLEntryReturn(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim blnResult As Boolean

        Try
            objIntegration = New IntegrationDAL
            ' Sets m_Voucher_id, which is read on the next line and then handed to objIntegration.
            proSetVoucherIDs(trans, objPR.return_id, objPR.shop_id)
            If m_Voucher_id = 0 Then
                Return True
            End If
            objIntegration.voucher_id = m_Voucher_id
            objIntegration.strVType = "PV"
            objIntegration.ShopId = objPR.shop_id
            objIntegration.GLShopCode = objIntegration.funGetShopConfigValue("gl_shop_code")
            objIntegration.VoucherDate = objPR.return_date
            objIntegration.DueDate = objPR.return_date
            objIntegration.Mode = "Update"
            blnResult = objIntegration.funSaveVoucherMaster(trans)
            If blnResult = False Then
                Return False
            End If
            If funDetailUpdationReturn(objPR, trans) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads voucher_id from the return header by return_id and shop_id into the m_Voucher_id
    ''' field; a NULL voucher_id comes back as 0. It runs on the caller's transaction, so it sees
    ''' the header as changed earlier in that transaction.
    ''' </summary>
    Private Sub proSetVoucherIDs(ByVal trans As SqlTransaction, ByVal return_id As Integer, ByVal shop_id As Integer)
        Dim strSQL As String
        Try
            strSQL = "Select isnull(voucher_id,0) as voucher_id  from tblSuppPurchaseReturn where return_id=" & return_id & " and shop_id=" & shop_id & ""
            m_Voucher_id = CLng(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Update counterpart of funDetailInsertionReturn. The supplier debit and, in stock-value mode,
    ''' the stock credit are saved in Update mode. In line-item mode, each distinct line item's
    ''' credit is saved as an Update when the voucher already has a row for its GL account and as a
    ''' Save otherwise. Voucher rows for any other account are then deleted; for example, an edit
    ''' that leaves only line item A removes B's row.
    ''' </summary>
    Private Function funDetailUpdationReturn(ByVal objPR As Model.SuppPurchaseReturn, ByVal trans As SqlTransaction) As Boolean
        Dim strGLLID As String = ""
        Dim dtVoucherDetail As DataTable = New DataTable
        Dim sqlcmd2 As SqlCommand = New SqlCommand
        Dim blnResult2 As Boolean
        Dim intGLLineItem As Integer = 0
        Dim strOriginalLI As String = String.Empty
        Dim dblRD, dblCD As Double
        dblRD = 0
        dblCD = 0
        Try
            Dim GLSupplierID As Integer = objIntegration.funGetSupplierID(trans, objPR.supplier_id)
            Dim GLStockID As Integer = Utility.GetSystemConfigurationValue("gl_acc_stock_value_account")
            objIntegration.dtlCode = GLSupplierID
            objIntegration.dr_Amount = Math.Abs(objPR.return_amount)
            objIntegration.cr_Amount = 0
            ' Unlike the insert version, dblRD is assigned rather than added to; only one supplier
            ' debit is written.
            dblRD = objIntegration.dr_Amount
            If objPR.comments.Trim.Length > 0 Then
                objIntegration.Comments = objPR.comments & ",PR#: " & objPR.return_no.Replace("'", "''")
            Else
                objIntegration.Comments = "PR#: " & objPR.return_no.Replace("'", "''")
            End If
            objIntegration.Mode = "Update"
            blnResult2 = objIntegration.funSaveVoucherDetail(trans)
            If blnResult2 = False Then
                Return False
            End If

            ' In this branch the balance check runs before the stock credit is saved. Both sides
            ' are the absolute return_amount, so they always match.
            If Utility.GetSystemConfigurationValue("line_item_wise_integrated") = "False" Then

                Dim d_StockValue As Double = objIntegration.funGetStockValue(trans, objPR.return_batchno)
                objIntegration.dtlCode = GLStockID
                objIntegration.dr_Amount = 0
                objIntegration.cr_Amount = Math.Abs(objPR.return_amount)
                If objPR.comments.Trim.Length > 0 Then
                    objIntegration.Comments = objPR.comments & ",PR#: " & objPR.return_no.Replace("'", "''")
                Else
                    objIntegration.Comments = "PR#: " & objPR.return_no.Replace("'", "''")
                End If
                objIntegration.Mode = "Update"
                dblCD = objIntegration.cr_Amount
                If Math.Round(dblRD, Utility.gintAmountRound) <> Math.Round(dblCD, Utility.gintAmountRound) Then
                    funDetailUpdationReturn = False
                    Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
                End If
                blnResult2 = objIntegration.funSaveVoucherDetail(trans)
                If blnResult2 = False Then
                    Return False
                End If
            Else
                Dim ProducLineItemtID As Integer = 0
                Dim dblDetailAmount As Double
                ' Same mapping check and duplicate removal as on insert. A line item that is not
                ' mapped stops the update with a message box and False.
                For Each objProInve As Model.ProductionInventory In objPR.lstProInventory

                    ProducLineItemtID = GetLineItem(trans, objProInve.Product_Item_ID)
                    If Val(LItemMapping(trans, ProducLineItemtID)) <= 0 Then
                        MsgBox("Line Item '" & GetLItemName(trans, ProducLineItemtID) & "' is not mapped", MsgBoxStyle.Information)
                        Return False
                    End If
                    strOriginalLI = strOriginalLI & "," & ProducLineItemtID
                Next

                strOriginalLI = Microsoft.VisualBasic.Right(strOriginalLI, Len(strOriginalLI) - 1)
                Dim arrSplit() As String = Split(strOriginalLI, ",")
                Dim strAdded As New ArrayList
                For intIndex As Integer = 0 To arrSplit.Length - 1
                    If strAdded.Contains(arrSplit(intIndex).Trim) = False Then
                        strAdded.Add(arrSplit(intIndex).Trim)
                    End If
                Next
                Dim arr(strAdded.Count - 1) As String
                strAdded.CopyTo(arr)
                For intIndex As Integer = 0 To arr.Length - 1
                    intGLLineItem = CInt(arr(intIndex))
                    dblDetailAmount = 0
                    ' Unlike the insert version, the account and amount are set once, after the
                    ' sum for this line item is complete.
                    For Each objProInve As Model.ProductionInventory In objPR.lstProInventory
                        ProducLineItemtID = GetLineItem(trans, objProInve.Product_Item_ID)
                        If ProducLineItemtID = intGLLineItem Then
                            dblDetailAmount += objProInve.transfer_quantity * objProInve.Product_Unit_Price
                        End If
                    Next

                    objIntegration.dtlCode = Val(LItemMapping(trans, intGLLineItem))
                    objIntegration.dr_Amount = 0
                    objIntegration.cr_Amount = Math.Abs(dblDetailAmount)
                    dblCD += objIntegration.cr_Amount
                    If objPR.comments.Trim.Length > 0 Then
                        objIntegration.Comments = objPR.comments & ",PR#: " & objPR.return_no.Replace("'", "''")
                    Else
                        objIntegration.Comments = "PR#: " & objPR.return_no.Replace("'", "''")
                    End If
                    objIntegration.Mode = "Save"

                    ' Looks for an existing voucher detail row for this account inside the
                    ' transaction; that result decides between Update and Save.
                    dtVoucherDetail = New DataTable
                    Dim strSql4 As String = "select * from TblGlVoucherDetail  where  voucher_id=" & m_Voucher_id & " and coa_detail_id =" & objIntegration.dtlCode & ""
                    sqlcmd2.CommandText = strSql4
                    sqlcmd2.Connection = trans.Connection
                    sqlcmd2.Transaction = trans
                    Dim adptr2 As New SqlDataAdapter(sqlcmd2)
                    adptr2.Fill(dtVoucherDetail)

                    If dtVoucherDetail.Rows.Count = 0 Then
                        objIntegration.Mode = "Save"
                    Else
                        objIntegration.Mode = "Update"
                    End If

                    blnResult2 = objIntegration.funSaveVoucherDetail(trans)
                    If blnResult2 = False Then
                        Return False
                    End If
                    ' Collects the accounts written, so that the cleanup delete below keeps them.
                    strGLLID = strGLLID & "," & objIntegration.dtlCode
                Next

                ' The supplier debit is compared with the summed credits. A return_amount that
                ' differs from the lines' total throws, and the exception reaches Update's
                ' rollback.
                If Math.Round(dblRD, Utility.gintAmountRound) <> Math.Round(dblCD, Utility.gintAmountRound) Then
                    funDetailUpdationReturn = False
                    Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
                End If
                Dim strSql3 As String
                ' Strips the leading comma and adds the stock and supplier accounts. For example,
                ' a collected ",12,15" with stock account 30 and supplier account 40 gives the
                ' kept list 12,15,30,40, and every other account row of the voucher is deleted.
                strGLLID = Microsoft.VisualBasic.Right(strGLLID, Len(strGLLID) - 1)
                strSql3 = strGLLID & "," & GLStockID & "," & GLSupplierID
                strSql3 = "Delete from tblGLVoucherDetail Where voucher_id = " & m_Voucher_id & " and coa_detail_id not in (" & strSql3 & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql3, Nothing, 0)
                Dim objActivityLog As New Model.ActivityLog()
                objActivityLog.TableName = "tblGLVoucherDetail"
                objActivityLog.SQLType = "DELETE"
                objActivityLog.SQL = strSql3
                UtilityDAL.BuildSQLLog(objActivityLog, trans)

            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes a return's voucher, detail rows before the master, using the voucher_id stored on
    ''' the return header. With no voucher stored it succeeds without doing anything. A False from
    ''' either delete is passed back, so Deleted rolls back.
    ''' </summary>
    Private Function funDelGLEntryReturn(ByVal return_id As Integer, ByVal shop_id As Integer, ByVal trans As SqlTransaction) As Boolean
        Try
            objIntegration = New IntegrationDAL
            proSetVoucherIDs(trans, return_id, shop_id)
            If m_Voucher_id = 0 Then
                Return True
            End If
            objIntegration.voucher_id = m_Voucher_id
            objIntegration.ShopId = shop_id

            ' Details go first, so no detail rows remain pointing at a deleted master.
            If objIntegration.funDelDetailEntry(trans, m_Voucher_id) = False Then
                Return False
            End If
            If objIntegration.funDelMasterEntry(trans, m_Voucher_id) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "Misc. Functions"
    ''' <summary>
    ''' Reads the stored transfer_quantity and product_ref_no (nulls read as 0) of the matching row
    ''' into Old_transfer_quantity and Old_product_ref_no. When a transaction is given, the read
    ''' runs inside it, so rows written earlier in that transaction are seen. When no row matches,
    ''' Rows(0) throws, the empty Catch swallows it, and the Old_ values keep whatever they held.
    ''' </summary>
    Private Sub SetOldValues(ByRef proInv As Model.ProductionInventory, Optional ByVal trans As SqlTransaction = Nothing)
        Try
            Dim savestr As String
            savestr = "Select isnull(transfer_quantity, 0)  transfer_quantity, isnull(product_ref_no, 0)product_ref_no from tblProductionInventory   where  (batch_no = '" & proInv.Batch_No & "') and (product_item_id = '" & proInv.Product_Item_ID & "') and (shop_id = '" & proInv.shop_id & "')   AND (dbo.tblProductionInventory.batch_type = '" & proInv.batch_type & "') "

            Dim result As New DataTable
            Dim rptDAL As New DALReports
            result = rptDAL.GetDataTable(savestr, trans, CommandType.Text)
            proInv.Old_transfer_quantity = result.Rows(0)("transfer_quantity")
            proInv.Old_product_ref_no = result.Rows(0)("product_ref_no")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the stored return_date for objPR's return_id and shop_id, read on a separate
    ''' connection and converted with CDate; any error is rethrown to the validation function that
    ''' asked.
    ''' </summary>
    Private Function GetReturnInvoiceDateTime(ByVal objPR As Model.SuppPurchaseReturn) As DateTime
        Try
            Dim Sql As String
            Sql = "Select tblSuppPurchaseReturn.return_date AS [Return Date] " & _
                    " FROM tblSuppPurchaseReturn " & _
                    " WHERE tblSuppPurchaseReturn.return_id = " & objPR.return_id & " AND tblSuppPurchaseReturn.shop_id = " & objPR.shop_id
            Return CDate(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Sql, Nothing))
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds a size-matrix table. Each product item's GetResultRow row gets one Double column per
    ''' size of its line item, plus Total Quantity and Total Amount. With an invoice (InvID not 0),
    ''' items come from the invoice's Purchase batch in row order, and rows with the same Product
    ''' and Color merge, so each product-colour pair appears once. Without an invoice,
    ''' Product_Item_ID gets Qty (or 1 when Qty is not positive) in its size column.
    ''' </summary>
    Public Function GetDetailForMatrix(ByVal LineItemID As Integer, ByVal Product_Item_ID As Integer, ByVal dtDate As Date, ByVal No_Of_Sku As Integer, ByVal shop_id As Integer, Optional ByVal InvID As Integer = 0, Optional ByVal strCondition As String = "", Optional ByVal Qty As Double = 0) As DataTable
        Dim tmp_Dt As New DataTable
        Dim Result_Table As New DataTable("mytable")
        Dim result As New DataTable
        Dim Color As String = ""

        Dim Product_Found As Boolean = False
        Dim Sql As String
        If True Then
            Try
                ' Product items on the invoice's Purchase batch, in the order the query returns
                ' them; row N1 feeds pass N1 of the loop below.
                Sql = "SELECT     dbo.tblProductionInventory.Product_Item_ID FROM dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND  " & _
                            " dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where dbo.tblSupplierInvoice.invoice_id = " & InvID & " and tblProductionInventory.batch_type = '" & Utility.EnumTransactionType.Purchase.ToString() & "'"
                Dim sqlAdapter As New SqlDataAdapter(Sql, SQLHelper.CON_STR)
                sqlAdapter.Fill(tmp_Dt)
                ' When InvID is set, No_Of_Sku must not exceed the number of rows in tmp_Dt,
                ' because row N1 is read on each pass. GetNoOfSKUs returns such a count for a
                ' purchase batch.
                For N1 As Integer = 0 To No_Of_Sku - 1
                    If InvID <> 0 Then
                        Product_Item_ID = tmp_Dt.Rows(N1)("product_item_id") ' Product Item ID For New Added Rows
                    End If
                    result = GetResultRow(Product_Item_ID, dtDate, InvID, shop_id, "Matrix")
                    If InvID <> 0 Then
                        ' With an invoice, the line item is read again from the tblLookups table
                        ' kept in gObjMyAppHashTable for the row's product id, taking the first
                        ' column of the first matching row.
                        Dim filteredRows As DataView = Utility.GetFilterDataFromDataTable(Utility.Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.tblLookups.ToString()), "[Product ID] = " & result.Rows(0)("product_id"), "")
                        If filteredRows.Count <> 0 Or filteredRows IsNot Nothing Then
                            LineItemID = filteredRows(0)(0)
                        End If
                    End If

                    ' Sizes arrive in sort_order, then field_code order, which also sets the order
                    ' of the size columns added to the table.
                    Sql = "SELECT size_id, field_Code as size, line_item_id " & _
                            " From tblDefSizes " & _
                            " Where (line_item_id in (" & LineItemID & ")) " & _
                            " Order By tblDefSizes.sort_order, " & _
                            " tblDefSizes.field_code asc"
                    Dim rptDAL As New DALReports
                    Dim tmpResult = rptDAL.GetDataTable(Sql, Nothing, CommandType.Text)
                    ' Color receives the size code that equals the row's Size and names the column
                    ' that gets the quantity below. A column is added only once for each size
                    ' name.
                    For Each dr As DataRow In tmpResult.Rows
                        If result.Rows.Count <> 0 Then
                            If result.Rows(0)("Size") = dr("Size") Then
                                Color = dr("Size")
                            End If
                        End If
                        Dim Column As DataColumn
                        Column = New DataColumn(dr("Size"), GetType(Double))
                        If result.Columns.Contains(Column.ColumnName) = False Then
                            result.Columns.Add(Column)

                        End If
                    Next

                    result.Columns.Add("Total Quantity", GetType(Double))
                    result.Columns.Add("Total Amount", GetType(Double))
                    ' An empty GetResultRow result ends the call and returns that empty table,
                    ' even when earlier SKUs were already collected.
                    If result.Rows.Count = 0 Then
                        Return result
                    End If
                    If InvID = 0 Then
                        ' Without an invoice, Total Amount is set to Rate alone, not Rate ×
                        ' quantity.
                        result.Rows(0)(Color) = IIf(Qty > 0, Qty, 1)
                        result.Rows(0)("Total Quantity") = IIf(Qty > 0, Qty, 1)
                        result.Rows(0)("Total Amount") = result.Rows(0)("Rate")

                        Product_Found = True

                    Else
                        ' Merging needs an existing row, so the first SKU is always added as a new
                        ' row. The primary key is set on Product and Color, and a match gets this
                        ' size's Balance Qty plus running totals. For example, sizes S with 4 and
                        ' M with 6 for the same product and colour give one row with S = 4, M = 6,
                        ' Total Quantity 10 and Total Amount Rate × 10.
                        If Result_Table.Rows.Count <> 0 Then
                            Dim primaryKeys(1) As DataColumn
                            primaryKeys(0) = Result_Table.Columns("Product")
                            primaryKeys(1) = Result_Table.Columns("Color")
                            Result_Table.PrimaryKey = primaryKeys

                            Dim keyValues(1) As String
                            keyValues(0) = result.Rows(0)("Product")
                            keyValues(1) = result.Rows(0)("Color")
                            Product_Found = False

                            Dim foundRow As DataRow = Result_Table.Rows.Find(keyValues)
                            If (Not (foundRow Is Nothing)) Then
                                foundRow.Item(Color) = result.Rows(0)("Balance Qty")
                                foundRow.Item("Total Quantity") = foundRow.Item("Total Quantity") + result.Rows(0)("Balance Qty")
                                foundRow.Item("Total Amount") = foundRow.Item("Rate") * foundRow.Item("Total Quantity")
                                ' Balance, order and received quantities are also summed onto the
                                ' merged row, and Continue For skips adding a second row for the
                                ' same product and colour.
                                foundRow.Item("Balance Qty") = foundRow.Item("Balance Qty") + result.Rows(0)("Balance Qty")
                                foundRow.Item("Order Qty") = foundRow.Item("Order Qty") + result.Rows(0)("Order Qty")
                                foundRow.Item("Received Qty") = foundRow.Item("Received Qty") + result.Rows(0)("Received Qty")
                                Product_Found = True
                                Continue For
                            End If
                        End If
                    End If
                    ' A new product-colour row puts Balance Qty in its size column and in Total
                    ' Quantity, with Total Amount equal to Rate × that quantity.
                    If Product_Found = False Then
                        result.Rows(0)(Color) = result.Rows(0)("Balance Qty")
                        result.Rows(0)("Total Quantity") = result.Rows(0)("Balance Qty")
                        result.Rows(0)("Total Amount") = result.Rows(0)("Rate") * result.Rows(0)("Total Quantity")
                    End If

                    ' The first row's shape, including its size columns, becomes the schema of
                    ' Result_Table. Later SKUs are copied in by ItemArray position, so they need
                    ' the same column layout.
                    If Result_Table.Rows.Count = 0 Then
                        Result_Table = result.Clone
                    End If

                    Dim NewRow As DataRow = Result_Table.NewRow()
                    NewRow.ItemArray = result.Rows(0).ItemArray
                    Result_Table.Rows.Add(NewRow)

                Next
                Return Result_Table

            Catch sqlEx As SqlException
                Throw sqlEx
            Catch ex As Exception
                Throw ex
            End Try
        End If
    End Function
    ''' <summary>
    ''' Ordered quantity of an item on a supplier invoice: the sum of Purchase_qty over its Purchase
    ''' rows in the invoice's batch and shop, or 0 when there are none.
    ''' </summary>
    Public Function GetGRNMatrixOrderQty(ByVal Product_Item_ID As Integer, ByVal Inv_ID As Integer) As Double
        Dim sql As String
        Try

            sql = "SELECT isnull(SUM( dbo.tblProductionInventory.Purchase_qty), 0) From dbo.tblProductionInventory INNER JOIN dbo.tblSupplierInvoice ON dbo.tblProductionInventory.shop_id = dbo.tblSupplierInvoice.shop_id AND" & _
                    " dbo.tblProductionInventory.Batch_No = dbo.tblSupplierInvoice.batch_no WHERE dbo.tblSupplierInvoice.invoice_id = " & Inv_ID & " and dbo.tblProductionInventory.Product_Item_ID = " & Product_Item_ID & " and dbo.tblProductionInventory.batch_type= 'Purchase'"
            Return CDbl(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sql, Nothing))
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Total transfer_quantity of an item at the shop across all return batches linked to the
    ''' invoice, or 0 when there are none. UNION removes duplicate batch numbers between the two
    ''' subqueries, and the outer shop filter applies to both.
    ''' </summary>
    Public Function GetPOReceivedQty(ByVal Product_Item_ID As Integer, ByVal INV_ID As Integer, ByVal shop_id As Integer) As Double
        Dim sql As String
        Try
            sql = "SELECT     ISNULL(SUM(transfer_quantity), 0) AS ReceivedQty FROM         dbo.tblProductionInventory " & _
                  " WHERE Batch_No IN ((SELECT     dbo.tblSuppPurchaseReturn.return_batchno AS Batch_No FROM         dbo.tblSupplierInvoice INNER JOIN " & _
                  "                       dbo.tblSuppPurchaseReturn ON dbo.tblSupplierInvoice.invoice_id = dbo.tblSuppPurchaseReturn.invoice_id WHERE     (dbo.tblSupplierInvoice.invoice_id = " & INV_ID & ") AND (tblSuppPurchaseReturn.Shop_id = " & shop_id & ") ) " & _
                  " UNION  " & _
                  " (SELECT     Return_batchno FROM         dbo.tblSuppPurchaseReturn WHERE     (invoice_id = " & INV_ID & "))) AND (Product_Item_ID IN (" & Product_Item_ID & ") AND (Shop_id=" & shop_id & "))  "
            Return CDbl(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sql, Nothing))

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unit price of the item on the invoice's Purchase batch; when several rows match,
    ''' ExecuteScaler takes the first.
    ''' </summary>
    Public Function GetGRNMatrixRate(ByVal Product_Item_ID As Integer, ByVal Inv_ID As Integer, ByVal shop_id As Integer) As Double
        Dim sql As String
        Try
            sql = "SELECT dbo.tblProductionInventory.Product_Unit_Price AS Rate FROM dbo.tblProductionInventory INNER JOIN  dbo.tblSupplierInvoice ON dbo.tblProductionInventory.shop_id = dbo.tblSupplierInvoice.shop_id AND " & _
                       " dbo.tblProductionInventory.Batch_No = dbo.tblSupplierInvoice.batch_no WHERE dbo.tblSupplierInvoice.invoice_id = " & Inv_ID & " and product_item_id = " & Product_Item_ID & " and dbo.tblProductionInventory.batch_type = 'Purchase'"
            Return CDbl(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sql, Nothing))
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Builds one grid row for a product item. With an invoice, the ordered quantity and rate come
    ''' from the invoice's purchase batch. Without one, the ordered quantity is 1 and the rate is
    ''' the latest Purchase or Return row's gross price per factor, or Avg_Cost_Price when no such
    ''' row exists. Sales tax is added from the product's percentage. Example: rate 80, 10% tax not
    ''' at retail and 5 pending give ST Amt 8, N Rate 88 and Total Amt 440.
    ''' </summary>
    Public Function GetResultRow(ByVal Product_Item_ID As Integer, ByVal dtDate As Date, ByVal Inv_ID As Integer, ByVal shop_id As Integer, Optional ByVal CallingForm As String = "GRN") As DataTable

        Dim Ordered_Qty As Double = 1
        Dim Received_Qty As Double = 0
        Dim Pending_Qty As Double
        Dim Discount_Amount As Double
        Dim QtyPerUnit As Double
        Dim Trans_Date As Date
        Dim Sale_Tax As Double
        Dim Total_Cost_Price As Double = 0
        Dim Sales_Tax As Double
        Dim Total_Qty As Double
        Dim One_Unit_Qty As Double
        Dim Total_disc_amount As Double
        Dim New_Rate As Double
        Dim Total_Amount As Double
        Dim RP_Unit As Double
        Dim Rate As Double = 0
        Dim Qty_Per_Unit_Total_Price As Double = 0
        Dim sql As String
        Dim qty As Double
        Dim OtherCost As Double = 0
        Dim NetCostPU As Double = 0
        Dim adptr As SqlDataAdapter

        Try
            If Inv_ID <> 0 Then
                Ordered_Qty = GetGRNMatrixOrderQty(Product_Item_ID, Inv_ID)  ' If Inv_ID = 0 Then It Means That Purchase Order Is Not Selected
                Received_Qty = GetPOReceivedQty(Product_Item_ID, Inv_ID, shop_id)
                Received_Qty = 0
                Rate = GetGRNMatrixRate(Product_Item_ID, Inv_ID, shop_id)
            Else
                ' Gross_Unit_Price is divided by Purchase_factor, with null treated as 1, to get a
                ' per-piece rate; for example, 120 for a pack of 12 gives 10. The row used is the
                ' one with the highest production_inventory_id for the item across Purchase and
                ' Return.
                sql = "SELECT    ISNULL(Gross_Unit_Price, 0) / ISNULL(Purchase_factor, 1)  AS Gross_Unit_Price , ISNULL(Total_Expanse_PerUnit,0) as [Other Cost] ,ISNULL( Product_Unit_Price ,0) as [Net Cost PU]   FROM         tblProductionInventory  " & _
                      "  WHERE     production_inventory_id = (                                         SELECT    MAX(production_inventory_id)  " & _
                      "  FROM         tblProductionInventory  WHERE     (Product_Item_ID = " & Product_Item_ID & ") " & _
                      "AND (batch_type IN ('" & Utility.EnumTransactionType.Purchase.ToString() & "', '" & Utility.EnumTransactionType.Return.ToString() & "'))                                      )"
                Dim rdr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                Using rdr
                    If rdr.HasRows Then
                        rdr.Read()
                        Rate = rdr("Gross_Unit_Price")
                        OtherCost = rdr("Other Cost")
                        NetCostPU = rdr("Net Cost PU")
                    Else
                        ' With no Purchase or Return row for the item, the rate falls back to
                        ' Avg_Cost_Price, and Other Cost and Net Cost PU become 0.
                        sql = "SELECT     Isnull(Avg_Cost_Price,0) as Avg_Cost_Price " & _
                        " FROM         tblProductItem WHERE     (Product_Item_ID = " & Product_Item_ID & ")  "
                        Rate = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                        OtherCost = 0
                        NetCostPU = 0
                    End If
                End Using

            End If

            ' qty keeps the raw difference for Balance Qty, which can be negative, while
            ' Pending_Qty is clamped at 0 for the pack, amount and cost columns.
            Pending_Qty = Ordered_Qty - Received_Qty
            qty = Pending_Qty
            If Pending_Qty < 0 Then Pending_Qty = 0

            sql = "SELECT     dbo.tblDefProducts.Pur_Con_factor AS QtyPerUnit, dbo.tblDefProductPrice.product_price AS R_Price, " & _
                           "         ISNULL(dbo.tblDefProducts.Sale_Tax, 0) AS STPercent,  " & _
                           "         dbo.tblDefProducts.Tax_At_Retail_Price AS Tax_At_Retail_Price, tblDefProducts.Cost_Type, tblDefProducts.Average_Cost " & _
                           "  FROM         dbo.tblProductItem INNER JOIN " & _
                           "         dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id LEFT OUTER JOIN " & _
                           "         dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN " & _
                           "         dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                           "         dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                           "  WHERE                 dbo.tblProductItem.Product_Item_Id = " & Product_Item_ID & " AND dbo.tblDefProducts.status = 1 AND (('" & dtDate.ToString("yyyy/MM/dd") & "' BETWEEN dbo.tblDefProductPrice.start_date AND dbo.tblDefProductPrice.end_date) OR " & _
                           "         (dbo.tblDefProductPrice.end_date IS NULL))"
            Dim DT As New DataTable
            adptr = New SqlDataAdapter(sql, SQLHelper.CON_STR)
            adptr.Fill(DT)
            ' When no product row is found, for example an inactive product, the rate-derived
            ' figures stay 0 and the second query below returns no row either.
            If DT.Rows.Count > 0 Then

                ' A null or zero Pur_Con_factor counts as one piece per unit.
                If Not IsDBNull(DT.Rows(0)("QtyPerUnit")) Then
                    If DT.Rows(0)("QtyPerUnit") <> 0 Then
                        QtyPerUnit = DT.Rows(0)("QtyPerUnit")
                    Else
                        QtyPerUnit = 1
                    End If
                Else
                    QtyPerUnit = 1
                End If
                One_Unit_Qty = Pending_Qty * QtyPerUnit
                RP_Unit = DT.Rows(0)("R_Price") * QtyPerUnit
                Discount_Amount = 0

                ' Discount_Amount is fixed at 0, so Sale_Tax is 0 and New_Rate starts equal to
                ' Rate.
                Sale_Tax = Rate * Discount_Amount / 100
                New_Rate = Rate - Sale_Tax

                ' With Tax_At_Retail_Price set, tax is taken on the retail unit price; for
                ' example, retail 120 × factor 1 at 10% gives 12. Otherwise it is taken on the
                ' rate; for example, 80 at 10% gives 8.
                If IIf(IsDBNull(DT.Rows(0)("Tax_At_Retail_Price")), 0, DT.Rows(0)("Tax_At_Retail_Price")) = True Then
                    Sales_Tax = ((RP_Unit - Sale_Tax) * DT.Rows(0)("STPercent")) / 100
                Else
                    Sales_Tax = (New_Rate * DT.Rows(0)("STPercent")) / 100
                End If
                New_Rate = New_Rate + Sales_Tax
                ' Qty_Per_Unit_Total_Price stays 0, so Total_Qty equals Pending_Qty, and Cost
                ' Price equals New_Rate whenever some quantity is pending.
                Total_Qty = Pending_Qty + Qty_Per_Unit_Total_Price
                If Total_Qty > 0 Then
                    Total_Cost_Price = (New_Rate * Pending_Qty) / Total_Qty
                End If

                Total_Amount = Pending_Qty * New_Rate
            End If

            Dim strTransDate As String
            ' The Matrix caller, and product_code_only set to True, get the bare product number,
            ' so rows of different sizes share one Product value; GetDetailForMatrix merges rows
            ' on that value.
            If CallingForm = "Matrix" Or Utility.GetSystemConfigurationValue("product_code_only") = "True" Then
                strTransDate = " dbo.tblDefProducts.Product_number "
            Else
                strTransDate = " dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code "
            End If
            ' Computed values are concatenated into the SELECT as literals and cast to Numeric(9,
            ' 2), except Total Amt, which uses gintAmountRound decimals. Product, size, colour,
            ' unit and retail price come from the tables.
            sql = "SELECT     '" & Trans_Date & "' AS Transaction_Date, dbo.tblProductItem.Product_Item_ID, dbo.tblDefproducts.product_id, " & _
                  strTransDate & " AS [Product], " & _
                  "                      dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS [Color],  " & _
                   "                     ISNULL(dbo.cboDiscountTypes.field_name, 'Pcs') AS Unit, dbo.tblDefProductPrice.product_price AS [R Price], " & _
                  QtyPerUnit & " AS [Qty/Unit], " & _
                  RP_Unit & " AS [RP Unit], Convert(Numeric(9, 2), " & Rate & ") AS Rate, Convert(Numeric(9, 2), " & Discount_Amount & " ) AS [Disc%], Convert(Numeric(9, 2), " & Total_disc_amount & ")AS [Disc Amt], Convert(Numeric(9, 2), ISNULL(dbo.tblDefProducts.Sale_Tax, 0))" & _
                  " AS [ST%], Convert(Numeric(9, 2), " & Sales_Tax & ") AS [ST Amt], Convert(Numeric(9, 2), " & New_Rate & ") AS [N Rate], " & _
                  "                      " & OtherCost & " as [Other Cost], " & NetCostPU & " as [Net Cost PU], " & _
                  "                      " & Ordered_Qty & " AS [Order Qty], " & Received_Qty & " AS [Received Qty], " & qty & " AS [Balance Qty], Convert(Numeric(9, 2), " & Pending_Qty & ") AS [Pack Qty], convert( Numeric(9, " & Utility.gintAmountRound & ")," & Total_Amount & ") AS [Total Amt], Convert(Numeric(9, 2), 0) AS Sampling, Convert(Numeric(9, 2), 0) AS Scheme, " & _
                  "             Convert(Numeric(9, 2), " & Qty_Per_Unit_Total_Price & ") AS FOC, Convert(Numeric(9, 2), " & Total_Qty & ") AS [Total Qty], " & _
                  "Convert(Numeric(9, 2), " & Total_Cost_Price & ")" & " AS [Cost Price], Convert(Numeric(9, 2), " & One_Unit_Qty & ") AS [Unit Qty], '' AS [Product Batch No], '' AS [Expiry Date], '' AS Comments, 'Delete' AS [Delete], " & _
            "            0 AS [FOC Qty], " & _
                  "                      tblDefProducts.Cost_Type AS [Product Cost Type], tblDefProducts.Tax_At_Retail_Price AS [Tax At Retail Price], 0 AS [Count] " & _
                  "  FROM         dbo.tblProductItem INNER JOIN " & _
                  "                      dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id LEFT OUTER JOIN " & _
                  "                      dbo.cboDiscountTypes ON dbo.tblDefProducts.Pur_Con_Unit = dbo.cboDiscountTypes.discount_type_id INNER JOIN " & _
                  "                      dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN " & _
                  "                      dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                  "                      dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id  " & _
                  "  WHERE              dbo.tblProductItem.Product_Item_Id = " & Product_Item_ID & " AND dbo.tblDefProducts.status = 1 AND (('" & dtDate.ToString("yyyy/MM/dd") & "' BETWEEN dbo.tblDefProductPrice.start_date AND dbo.tblDefProductPrice.end_date) OR " & _
                  "                      (dbo.tblDefProductPrice.end_date IS NULL))"

            adptr = New SqlDataAdapter(sql, SQLHelper.CON_STR)
            Dim GRD As New DataTable
            adptr.Fill(GRD)
            Return GRD

        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            adptr = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns 1 when no PO_ID is given; otherwise the number of Purchase rows for the shop and
    ''' batch number, with batchNo sent as a parameter.
    ''' </summary>
    Public Function GetNoOfSKUs(ByVal shop_id As Integer, ByVal supplier_id As Integer, Optional ByVal PO_ID As Integer = 0, Optional ByVal batchNo As String = "") As Integer
        Try
            Dim No_Of_SKUS As Integer = 1

            Dim sql As String
            If PO_ID = 0 Then
                Return No_Of_SKUS
            Else
                sql = "SELECT COUNT(Product_Item_ID) FROM tblProductionInventory" & _
                   " WHERE  (shop_id = " & shop_id & ") AND (Batch_No = @batchNo) AND (batch_type = N'Purchase')"
                No_Of_SKUS = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sql, New SqlParameter() {New SqlParameter("@batchNo", If(batchNo, ""))}))
                Return No_Of_SKUS
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Shared. Fills tblTempReturnMatrix with one print row per product-code prefix and colour of a
    ''' return batch, spreading quantities over up to 15 size slots and replacing earlier rows for
    ''' the same POS_code, all in one transaction. The table is created on first use. More than 12
    ''' distinct sizes shows a message and leaves without committing anything.
    ''' </summary>
    Public Shared Sub proPurchasePrint(ByVal objSI As Model.SuppPurchaseReturn, ByVal intShowPrice As Integer, ByVal POS_code As String)
        Dim con As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        con.Open()

        Dim i As Integer
        Dim strSQL As String
        Dim Trans As SqlTransaction = con.BeginTransaction()
        Dim size(15) As String
        Dim qty(15) As Integer
        Dim grn_supp_code As String = ""
        Dim grn_supp_name As String = ""
        Dim grn_add_header As String = ""
        Dim grn_supp_ntn As String = ""
        Dim grn_contact_name As String = ""
        Dim grn_contact_phnNo As String = ""
        Dim grn_supp_area As String = ""
        Dim Size_Code As String = ""
        Dim adptr As SqlDataAdapter
        Dim qty1 As Integer
        Dim sku As String
        Dim name1 As String
        Dim n1 As Long
        Dim dblItemTotalAmount As Double
        Dim found As Boolean
        Try
            Dim dtDetail, dtHeader As DataTable
            Dim rowStatus As Integer = 0
            ' Checks sysobjects for the table as a user table, and creates it inside the same
            ' transaction when it is absent.
            strSQL = "select Count(*) from dbo.sysobjects where id = object_id(N'[dbo].[tblTempReturnMatrix]') and OBJECTPROPERTY(id, N'IsUserTable') = 1"
            rowStatus = SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
            If rowStatus <> 1 Then
                strSQL = " CREATE TABLE [dbo].[tblTempReturnMatrix] ( [GRN_Number] [nvarchar] (50)   NULL , [GRN_date] [datetime] NULL , [PO_date] [datetime] NULL , [Supplier_Name] [nvarchar] (50)   NULL , [Supplier_Code] [nvarchar] (50)   NULL , [Supplier_NTN] [nvarchar] (50)   NULL , [Supplier_address] [nvarchar] (250)   NULL , [Contact_Person] [nvarchar] (100)   NULL , [Contact_No] [nvarchar] (100)   NULL , [Article_Code] [nvarchar] (100)   NULL , [Article_BP] [numeric](18, 0) NULL , [Color_Name] [nvarchar] (50)   NULL , [s1_Name] [nvarchar] (50)   NULL , [S1] [numeric](18, 0) NULL , [S2_Name] [nvarchar] (50)   NULL , [S2] [numeric](18, 0) NULL , [S3_Name] [nvarchar] (50)   NULL , [S3] [numeric](18, 0) NULL , [S4_Name] [nvarchar] (50)   NULL , [S4] [numeric](18, 0) NULL , [S5_Name] [nvarchar] (50)   NULL , [S5] [numeric](18, 0) NULL , [S6_Name] [nvarchar] (50)   NULL , [S6] [numeric](18, 0) NULL , [S7_Name] [nvarchar] (50)   NULL , [S7] [numeric](18, 0) NULL , [S8_Name] [nvarchar] (50)   NULL , [S8] [numeric](18, 0) NULL , [S9_Name] [nvarchar] (50)   NULL , [S9] [numeric](18, 0) NULL , [S10_Name] [nvarchar] (50)   NULL , [S10] [numeric](18, 0) NULL , [S11_Name] [nvarchar] (50)   NULL , [S11] [numeric](18, 0) NULL , [S12_Name] [nvarchar] (50)   NULL , [S12] [numeric](18, 0) NULL , [S13_Name] [nvarchar] (50)   NULL , [S13] [numeric](18, 0) NULL , [S14_Name] [nvarchar] (50)   NULL , [S14] [numeric](18, 0) NULL , [S15_Name] [nvarchar] (50)   NULL , [S15] [numeric](18, 0) NULL , [QtyTotal] [numeric](18, 0) NULL , [Supplier_Article] [nvarchar] (50)   NULL , [Product_Retail_Price] [numeric](10, 2) NULL , [IsShowPrice] [bit] NULL , [po_ref_no] [nvarchar] (50)   NULL , [Pos_Code] [nvarchar] (50)   NULL , [po_no] [nvarchar] (50)   NULL ,[GRN_Comment] [nvarchar] (250)   NULL , [GRN_Batch] [nvarchar] (50)  NULL, [Product_Discount] [numeric](10, 2) NULL , [Product_Sales_Tax] [numeric](10, 2) NULL      ) ON [PRIMARY]"
                SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, Nothing, 0)
            End If
            strSQL = "SELECT     field_name, field_code, phone1, mobile, address, Contact_Person, Supplier_NTN,Supplier_city " & _
                    " FROM         tblDefSuppliers WHERE     (supplier_id = " & objSI.supplier_id & "     )"
            dtHeader = New DataTable
            adptr = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            adptr.Fill(dtHeader)
            adptr = Nothing
            ' Header fields come from the supplier row. NTN, contact person and city fall back to
            ' empty text when null; phone is built as phone1 - mobile.
            If dtHeader.Rows.Count <> 0 Then
                grn_supp_code = dtHeader.Rows(0)("field_code")
                grn_supp_name = dtHeader.Rows(0)("field_name")
                grn_contact_phnNo = dtHeader.Rows(0)("phone1") & " - " & dtHeader.Rows(0)("mobile")
                grn_add_header = dtHeader.Rows(0)("address")
                grn_supp_ntn = IIf(IsDBNull(dtHeader.Rows(0)("Supplier_NTN")), "", dtHeader.Rows(0)("Supplier_NTN"))
                grn_contact_name = IIf(IsDBNull(dtHeader.Rows(0)("Contact_Person")), "", dtHeader.Rows(0)("Contact_Person"))
                grn_supp_area = IIf(IsDBNull(dtHeader.Rows(0)("Supplier_city")), "", dtHeader.Rows(0)("Supplier_city"))
            End If
            ' Unused slots hold the text Null and a quantity of 0, and are written that way into
            ' the print table.
            For i = 0 To 14
                size(i) = "Null"
                qty(i) = 0
            Next
            ' Slots are filled from the distinct size codes of the batch's rows at this shop,
            ' sorted by code, so a slot's index is its position in that order. This query applies
            ' no batch_type filter.
            strSQL = " SELECT DISTINCT tblDefSizes.field_Code, tblDefSizes.field_Name  " & _
                        " FROM         tblDefSizes INNER JOIN " & _
                        "              tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                        "                     tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID  " & _
                        " WHERE      (tblProductionInventory.shop_id = '" & objSI.shop_id & "') AND (tblProductionInventory.Batch_No = '" & objSI.return_batchno & "') " & _
                        "ORDER BY tblDefSizes.field_Code"
            dtDetail = New DataTable
            adptr = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            adptr.Fill(dtDetail)
            adptr = Nothing
            If dtDetail.Rows.Count <> 0 Then
                If dtDetail.Rows.Count > 12 Then
                    MsgBox("Invalid Sizes Count  ! Sizes count should be less than 12", MsgBoxStyle.Information)
                    Exit Sub
                Else
                    For i = 0 To dtDetail.Rows.Count - 1
                        size(i) = dtDetail.Rows(i)(0)
                    Next
                End If
            End If
            ' Clears this POS code's earlier print rows. POS_code is a parameter, with Nothing
            ' sent as an empty string.
            strSQL = "DELETE FROM tblTempReturnMatrix Where Pos_Code =@POS_code"
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@POS_code", If(POS_code, ""))}, 0)
            ' Rows are sorted by product number, colour name and size, so lines of one product and
            ' colour are adjacent; the grouping loop below depends on that.
            strSQL = " SELECT     tblSuppPurchaseReturn.Return_No invoice_no, tblProductionInventory.transaction_date, tblDefProducts.Product_number AS Product, " & _
                  "                  '[ ' + tblDefProducts.Product_number + ' ] ' + tblDefProducts.item_name AS product_name, tblDefSizes.field_Code AS size_code, tblDefCombinitions.field_name AS comb_name, " & _
                  "                  Abs(tblProductionInventory.transfer_quantity) as transfer_quantity, tblProductionInventory.Product_Unit_Price AS Gross_Unit_Price, " & _
                  "                  IsNULL(tblDefProductPrice.product_price,0) AS ProductPrice, IsNULL(tblSupplierInvoice.batch_no,0) As po_ref_no, IsNULL(tblSupplierInvoice.Invoice_no,0) As po_no, tblSupplierInvoice.Invoice_date po_date, " & _
                  "                  IsNULL(tblDefProducts.Other_Code,0) as Other_Code,IsNULL(tblProductionInventory.Product_Discount_amount, 0) as Discount, IsNULL(tblProductionInventory.Sale_Tax_Amount, 0) as SalesTax " & _
                  "   FROM           tblDefSizes INNER JOIN " & _
                  "                  tblDefProducts INNER JOIN " & _
                  "                  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                  "                  tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
                  "                  tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
                  "                  tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID LEFT OUTER JOIN " & _
                  "                  tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id LEFT OUTER JOIN " & _
                  "                   tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id  LEFT OUTER JOIN " & _
                  "                 tblSuppPurchaseReturn ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id AND tblProductionInventory.Batch_No = tblSuppPurchaseReturn.Return_batchno FULL OUTER JOIN " & _
                  "                   tblSupplierInvoice ON tblSuppPurchaseReturn.invoice_id = tblSupplierInvoice.invoice_id " & _
                  " WHERE     (tblDefProducts.status = 1) AND (tblProductionInventory.shop_id = '" & objSI.shop_id & "') AND (tblProductionInventory.Batch_No = '" & objSI.return_batchno & "') AND " & _
                  "                  (tblDefProductPrice.end_date IS NULL)and tblProductionInventory.batch_Type = 'Return' " & _
                  " ORDER BY tblDefProducts.Product_number, tblDefCombinitions.field_name, tblDefSizes.field_name"

            adptr = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim GRD As New DataTable
            adptr.Fill(GRD)
            adptr = Nothing
            ' A batch with no matching Return rows leaves without committing, so the delete above
            ' does not take effect.
            If GRD.Rows.Count = 0 Then Exit Sub
            ' Groups are keyed on the first product_code_length characters of Product together
            ' with the colour name; with a length of 4, P100A and P100B in the same colour fall
            ' into one group.
            Dim n2Code As Integer = Val(Utility.GetSystemConfigurationValue("product_code_length"))
            sku = Microsoft.VisualBasic.Left(GRD.Rows(0)("Product"), n2Code)
            name1 = GRD.Rows(0)("comb_name")
            qty1 = 0
            found = False
            Dim Ins_date As String = "'yyyy/mm/dd'"
            ' Each row either adds to the current group or, when the product prefix or colour
            ' changes, writes out the group collected so far using fields of row n1 - 1, then
            ' starts a new group from row n1. Example: rows (P1, Red, S, 2), (P1, Red, M, 3), (P2,
            ' Blue, S, 1) write one row with S = 2, M = 3 and QtyTotal 5, then begin P2/Blue with
            ' S = 1.
            For n1 = 0 To GRD.Rows.Count - 1
                found = False
                If (Microsoft.VisualBasic.Left(GRD.Rows(n1)("Product"), n2Code) = sku) And (GRD.Rows(n1)("comb_name") = name1) Then
                    sku = Microsoft.VisualBasic.Left(GRD.Rows(n1)("Product"), n2Code)
                    name1 = GRD.Rows(n1)("comb_name")
                    ' dblItemTotalAmount holds the unit price of the group's most recent row, not
                    ' a sum.
                    dblItemTotalAmount = IIf(IsDBNull(GRD.Rows(n1)("Gross_Unit_Price")), 0, GRD.Rows(n1)("Gross_Unit_Price"))
                    For i = 0 To 14
                        ' Size_Code is replaced only by codes of three or more characters; a
                        ' shorter code leaves the previous value for the slot match.
                        If Len(GRD.Rows(n1)("size_code")) >= 3 Then
                            Size_Code = GRD.Rows(n1)("size_code")
                        End If
                        If Trim(size(i)) = Size_Code Then
                            qty(i) = GRD.Rows(n1)("transfer_quantity")
                            Exit For
                        End If
                    Next
                    ' Val adds the row quantity to the group total written as QtyTotal.
                    qty1 = qty1 + Val(GRD.Rows(n1)("transfer_quantity"))
                Else
                    sku = Microsoft.VisualBasic.Left(GRD.Rows(n1 - 1)("Product"), n2Code)
                    name1 = GRD.Rows(n1 - 1)("comb_name")
                    ' Invoice number, dates, product name, other code, prices, discount and tax
                    ' all come from the previous row, the last row of the finished group; only
                    ' quotes in supplier and product text are doubled.
                    strSQL = "INSERT INTO tblTempReturnMatrix " & _
                             "             (grn_Number, PO_date, grn_date,Supplier_Code, Supplier_Name, Supplier_NTN, Contact_Person, Supplier_address," & _
                             "Contact_No, Article_Code, " & _
                             "             Color_Name, " & _
                             " Article_BP, " & _
                             "s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name," & _
                            "             S8, S9_Name, S9, S10_Name, S10, S11_Name, S11, S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name ,S15 , QtyTotal,Supplier_Article,Product_Retail_Price,IsShowPrice,po_ref_no,Pos_code,Po_No,GRN_Comment,GRN_Batch, Product_Discount, Product_Sales_Tax) " & _
                           "VALUES     ('" & GRD.Rows(n1 - 1)("invoice_no") & "','" & GRD.Rows(n1 - 1)("po_date") & "','" & GRD.Rows(n1 - 1)("transaction_date") & "' " & _
                           " ,'" & grn_supp_code.Replace("'", "''") & "' , '" & grn_supp_name.Replace("'", "''") & "', '" & grn_supp_ntn.Replace("'", "''") & "', '" & grn_contact_name.Replace("'", "''") & "', '" & grn_add_header.Replace("'", "''") & "','" & grn_contact_phnNo.Replace("'", "''") & "'" & _
                             " ,'" & IIf(IsDBNull(GRD.Rows(n1 - 1)("product_name")), "", GRD.Rows(n1 - 1)("product_name").ToString.Replace("'", "''")) & "','" & name1 & "'," & dblItemTotalAmount & ",'" & size(0) & "'," & qty(0) & ",'" & size(1) & "'," & qty(1) & ",'" & size(2) & "'" & " ," & qty(2) & ",'" & size(3) & "',"
                    strSQL = strSQL & qty(3) & "," & " '" & size(4) & "'," & qty(4) & ",'" & size(5) & "'," & qty(5) & ",'" & size(6) & "'," & qty(6) & ",'" & size(7) & "'," & qty(7) & ",'" & size(8) & "',"
                    strSQL = strSQL & qty(8) & "," & " '" & size(9) & "'," & qty(9) & ",'" & size(10) & "'," & qty(10) & ",'" & size(11) & "'," & qty(11) & ",'" & size(12) & "'," & qty(12) & ",'" & size(13) & "',"
                    strSQL = strSQL & qty(13) & "," & " '" & size(14) & "'," & qty(14) & "," & qty1 & " , '" & GRD.Rows(n1 - 1)("other_code") & "'," & GRD.Rows(n1 - 1)("ProductPrice") & "," & intShowPrice & ", '" & IIf(IsDBNull(GRD.Rows(n1 - 1)("po_ref_no")), "", GRD.Rows(n1 - 1)("po_ref_no")) & "',@POS_code,'" & IIf(IsDBNull(GRD.Rows(n1 - 1)("po_no")), "", GRD.Rows(n1 - 1)("po_no")) & "','" & objSI.comments.Trim.Replace("'", "''") & "'," & objSI.return_batchno & "," & GRD.Rows(n1 - 1)("Discount") & ", " & GRD.Rows(n1 - 1)("SalesTax") & " )"
                    SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@POS_code", If(POS_code, ""))}, 0)
                    sku = Microsoft.VisualBasic.Left(GRD.Rows(n1)("Product"), n2Code)
                    name1 = GRD.Rows(n1)("comb_name")
                    dblItemTotalAmount = IIf(IsDBNull(GRD.Rows(n1)("Gross_Unit_Price")), 0, GRD.Rows(n1)("Gross_Unit_Price"))
                    ' Slot quantities and the total are cleared before the current row is loaded
                    ' as the first member of the new group.
                    qty1 = 0
                    For i = 0 To 14
                        qty(i) = 0
                    Next
                    For i = 0 To 14
                        If Len(GRD.Rows(n1)("size_code")) >= 3 Then
                            Size_Code = GRD.Rows(n1)("size_code")
                        End If
                        If Trim(size(i)) = Size_Code Then
                            qty(i) = GRD.Rows(n1)("transfer_quantity")
                            Exit For
                        End If
                    Next
                    qty1 = qty1 + Val(GRD.Rows(n1)("transfer_quantity"))
                End If
            Next
            ' The loop writes a group only when the next one starts, so the last group is written
            ' here. After the loop n1 equals the row count, so n1 - 1 is the final row.
            If found = False Then
                strSQL = "INSERT INTO tblTempReturnMatrix " & _
                             "             (grn_Number, PO_date, grn_date,Supplier_Code, Supplier_Name, Supplier_NTN, Contact_Person, Supplier_address," & _
                    "Contact_No, Article_Code, " & _
                    "             Color_Name, " & _
                    " Article_BP, " & _
                    "s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name," & _
                   "             S8, S9_Name, S9, S10_Name, S10, S11_Name, S11, S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name ,S15 , QtyTotal,Supplier_Article,Product_Retail_Price,IsShowPrice,po_ref_no,Pos_code,Po_No,GRN_Comment,GRN_Batch, Product_Discount, Product_Sales_Tax) " & _
                           "VALUES     ('" & GRD.Rows(n1 - 1)("invoice_no") & "','" & GRD.Rows(n1 - 1)("po_date") & "','" & GRD.Rows(n1 - 1)("transaction_date") & "' " & _
                           " ,'" & grn_supp_code.Replace("'", "''") & "' , '" & grn_supp_name.Replace("'", "''") & "', '" & grn_supp_ntn.Replace("'", "''") & "', '" & grn_contact_name.Replace("'", "''") & "', '" & grn_add_header.Replace("'", "''") & "','" & grn_contact_phnNo.Replace("'", "''") & "'" & _
                             " ,'" & IIf(IsDBNull(GRD.Rows(n1 - 1)("product_name")), "", GRD.Rows(n1 - 1)("product_name").ToString.Replace("'", "''")) & "','" & name1 & "'," & dblItemTotalAmount & ",'" & size(0) & "'," & qty(0) & ",'" & size(1) & "'," & qty(1) & ",'" & size(2) & "'" & " ," & qty(2) & ",'" & size(3) & "',"
                strSQL = strSQL & qty(3) & "," & " '" & size(4) & "'," & qty(4) & ",'" & size(5) & "'," & qty(5) & ",'" & size(6) & "'," & qty(6) & ",'" & size(7) & "'," & qty(7) & ",'" & size(8) & "',"
                strSQL = strSQL & qty(8) & "," & " '" & size(9) & "'," & qty(9) & ",'" & size(10) & "'," & qty(10) & ",'" & size(11) & "'," & qty(11) & ",'" & size(12) & "'," & qty(12) & ",'" & size(13) & "',"
                strSQL = strSQL & qty(13) & "," & " '" & size(14) & "'," & qty(14) & "," & qty1 & " , '" & GRD.Rows(n1 - 1)("other_code") & "'," & GRD.Rows(n1 - 1)("ProductPrice") & "," & intShowPrice & ", '" & IIf(IsDBNull(GRD.Rows(n1 - 1)("po_ref_no")), "", GRD.Rows(n1 - 1)("po_ref_no")) & "',@POS_code,'" & IIf(IsDBNull(GRD.Rows(n1 - 1)("po_no")), "", GRD.Rows(n1 - 1)("po_no")) & "','" & objSI.comments.Trim.Replace("'", "''") & "'," & objSI.return_batchno & "," & GRD.Rows(n1 - 1)("Discount") & ", " & GRD.Rows(n1 - 1)("SalesTax") & " )"
                SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@POS_code", If(POS_code, ""))}, 0)
            End If
            ' The commit makes the delete of old rows and the new print rows visible together.
            Trans.Commit()
            Exit Sub
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Line_Item_ID of the product that owns the given product item. The parameter
    ''' variable is reused to carry that scalar result back.
    ''' </summary>
    Public Function GetLineItem(ByVal trans As SqlTransaction, ByVal ProdItemID As Integer) As Integer

        Dim LineItemId As Integer = 1
        Try
            Dim strSql As String
            strSql = "SELECT Line_Item_ID " & _
                    " FROM tblDefPRODUCTS where " & _
                    " PRODUCT_ID= " & _
                   " (select PRODUCT_ID from tblproductitem where product_item_Id=" & ProdItemID & ") "
            'Fetch Record From Data Base
            ProdItemID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql, Nothing)
            Return ProdItemID
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the GL account mapped to a line item, or 0 when that column is NULL. On an exception
    ''' it shows a message box and returns the Integer default 0, which callers treat as unmapped.
    ''' </summary>
    Public Function LItemMapping(ByVal trans As SqlTransaction, ByVal LItem As Integer) As Integer
        Dim ProductLineItem As String
        Try
            ProductLineItem = "select gl_acc_LineItem from tblDefLineItems where Line_Item_id=" & LItem & ""
            Dim obj As Object
            obj = SQLHelper.ExecuteScaler(trans, CommandType.Text, ProductLineItem, Nothing)
            Return IIf(IsDBNull(obj), 0, obj)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Returns the line item's field_name for use in the not-mapped message. On an exception it
    ''' shows a message box and returns Nothing.
    ''' </summary>
    Public Function GetLItemName(ByVal trans As SqlTransaction, ByVal LItem As Integer) As String
        Dim strSql As String
        Try
            strSql = "select field_name from tblDefLineItems where Line_Item_id=" & LItem & ""
            Dim str As String
            str = CStr(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql, Nothing))
            Return str
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Function
        End Try
    End Function
#End Region

End Class
