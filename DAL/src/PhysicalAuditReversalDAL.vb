' Reads and reverses physical inventory audits for one shop, using tblPhysicalInventoryChecks and
' tblPhysicalInventoryItems. IsValidForReversal refuses while any audit of the shop is still Open.
' FillPhysicalAudits lists the shop's closed audits by date. RevertLastPhysicalAudit undoes one
' closed audit inside a single SqlTransaction. It hands that transaction to GetLastPhysicalDate,
' so the lookup sees the audit it has just reopened. Shop ids and dates are written into the SQL
' text, while GetLastPhysicalDate sends the status as a parameter.
Imports System.Data.SqlClient
Imports Utility.Utility
Public Class PhysicalAuditReversalDAL

#Region "Methods"
    ''' <summary>
    ''' Returns True only when the shop has no Open audit; a count of 1 or more gives False.
    ''' </summary>
    Public Function IsValidForReversal(ByVal intShopId As Integer) As Boolean
        Try
            Dim strSQL As String = "SELECT COUNT(*) FROM tblPhysicalInventoryChecks " & _
                                   " WHERE shop_id = " & intShopId & " AND status = 'Open'"
            Dim intResult As Integer = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing), Integer)
            If intResult > 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean
    End Function

    Public Function Update(ByVal objSize As Model.Size) As Boolean
    End Function

    Public Function Deleted(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

    End Function

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Try
            Dim strSQL As String = ""
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Gives one row per closed audit date of the shop, with the quantities of that check's items
    ''' summed. Items are joined on both pcheck_id and shop_id. Difference is system minus physical,
    ''' so 10 counted as 7 shows 3. Rows come newest first, so the first row is the latest closed
    ''' audit.
    ''' </summary>
    Public Function FillPhysicalAudits(ByVal intShopId As Integer) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim dt As New DataTable
            Dim strSQL As String = "SELECT tblPhysicalInventoryChecks.check_date as [Audit Date], SUM(tblPhysicalInventoryItems.System_Quantity) AS [System Quantity],  " & _
"SUM(tblPhysicalInventoryItems.Physical_Quantity) AS [Physical Quantity], SUM(tblPhysicalInventoryItems.System_Quantity) - SUM(tblPhysicalInventoryItems.Physical_Quantity) " & _
"AS [Difference] FROM tblPhysicalInventoryChecks INNER JOIN " & _
"tblPhysicalInventoryItems ON tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND  " & _
"tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id WHERE (tblPhysicalInventoryChecks.status = 'Close') " & _
"AND (tblPhysicalInventoryChecks.shop_id = " & intShopId & _
") GROUP BY tblPhysicalInventoryChecks.check_date ORDER BY tblPhysicalInventoryChecks.check_date DESC"
            Dim ObjReportDAL As New DALReports
            dt = ObjReportDAL.GetDataTable(strSQL, Nothing, CommandType.Text)
            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Restores stock, takes the audit's wastage back out, reopens the newest closed audit and
    ''' rebuilds closing inventories from the audit that is then the latest closed one. Returns True
    ''' only after the commit.
    ''' </summary>
    Public Function RevertLastPhysicalAudit(ByVal intShopId As Integer, ByVal dtAuditDate As Date) As Boolean
        Dim bolProdInvExpected As Boolean
        Dim bolPhyInvLastExpected As Boolean
        Dim bolShopWastageExpected As Boolean
        Dim bolUpdatePhyInvExpected As Boolean
        Dim bolUpdateProdInvExpected As Boolean

        ' The connection is opened and the transaction begun before the Try, so a failure to open
        ' propagates without reaching the Finally; every statement below runs on trans.
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim da As SqlDataAdapter
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            Dim intRowAffected As Long
            Dim strSQL As String

            '==============================Update Product Inventory Quantities==============================
            strSQL = "UPDATE tblShopProductInventory " & _
                   "SET quantity = shop_inv.quantity + (PhyInvDetail.System_Quantity - PhyInvDetail.Physical_Quantity) " & _
                   "FROM tblShopProductInventory shop_inv, tblPhysicalInventoryItems PhyInvDetail " & _
                   " WHERE shop_inv.product_item_id = PhyInvDetail.product_item_id AND shop_inv.shop_id = PhyInvDetail.shop_id " & _
                                     "AND PhyInvDetail.pcheck_id = (SELECT pcheck_id From tblPhysicalInventoryChecks WHERE (check_date = '" & Format(dtAuditDate, "yyyy-MM-dd hh:mm:ss tt") & "') AND  (status = 'Close') AND (shop_id = " & intShopId & ")) " & _
                                    "AND shop_inv.shop_id = " & intShopId & " AND PhyInvDetail.shop_id = " & intShopId & ""
            ' Adds back the recorded difference for each item of the closed audit at dtAuditDate:
            ' with system 10 and physical 7 the stock rises by 3, and a count above system lowers
            ' it. The date is formatted to whole seconds on a 12-hour clock with AM/PM, and
            ' check_date must equal that text for the subquery to find the audit.
            intRowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            bolProdInvExpected = If(intRowAffected = 0, False, True)

            '================================Update Products Wastage ======================================
            strSQL = "UPDATE tblShopWastage " & _
                                "SET Qty = shop_wast.Qty - wastage.qty " & _
                                "FROM tblShopWastage shop_wast, tblShopWastageDetails wastage " & _
                                "WHERE shop_wast.product_item_id = wastage.product_item_id AND shop_wast.shop_id = wastage.shop_id " & _
                                       "AND wastage.shop_id = " & intShopId & " AND  shop_wast.wastage_id = wastage.wastage_id " & _
                                       "AND (wastage.wastage_id = (SELECT wastage_id FROM tblDefWastages WHERE (field_name = 'PhyInv Wastage')))"

            ' Subtracts the shop's PhyInv Wastage detail quantities from the wastage totals. It
            ' runs before those details are deleted, since afterwards there would be nothing left
            ' to subtract. The filter is by shop and wastage type only, not by date.
            intRowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            ' This flag is not part of the commit test, so a shop without such wastage still
            ' reverts.
            bolShopWastageExpected = If(intRowAffected = 0, False, True)

            '==================================Delete product wastage details ===============================
            strSQL = "DELETE From tblShopWastageDetails Where (Dated ='" & Format(dtAuditDate, "yyyy-MM-dd hh:mm:ss tt") & "') AND (shop_id = " & intShopId & ") " & _
                     " AND (wastage_id = (SELECT wastage_id FROM tblDefWastages WHERE (field_name = 'PhyInv Wastage'))) "
            ' Removes wastage detail rows stamped with the audit's date, matched on the same
            ' formatted text; this flag is not tested before commit either.
            intRowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            bolPhyInvLastExpected = If(intRowAffected = 0, False, True)

            '==================================Update Audit Status==============================
            strSQL = "UPDATE tblPhysicalInventoryChecks set status='Open' WHERE shop_id = " & intShopId & " AND check_date=" & _
                    "(select max(check_date) from tblPhysicalInventoryChecks where status='Close' AND shop_id = " & intShopId & ")"

            ' Reopens the newest closed audit by max(check_date), not by dtAuditDate, so the two
            ' agree only when the caller passes the latest closed date.
            intRowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            bolUpdatePhyInvExpected = If(intRowAffected = 0, False, True)

            '=================================Update new closing inventories to zero ===============================
            strSQL = "UPDATE tblShopProductInventory Set closing_inv = 0 WHERE (shop_id = " & intShopId & ")"
            ' Clears every closing inventory of the shop first, so products absent from the
            ' earlier audit end at 0.
            intRowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
            bolUpdateProdInvExpected = If(intRowAffected = 0, False, True)

            '==================================Update closing inventories======================================
            Dim dtNewPhyAudit As Date
            Dim bolUpdateInvExpected As Boolean

            ' Runs after the reopening, so the latest Close audit is now the one before the
            ' reverted audit. With no earlier closed audit, closing inventories stay 0 and this
            ' step counts as done.
            dtNewPhyAudit = GetLastPhysicalDate(trans, intShopId, "Close")
            If dtNewPhyAudit = Nothing Then
                bolUpdateInvExpected = True
            Else
                strSQL = "UPDATE tblShopProductInventory " & _
                                       "SET closing_inv = phy.physical_quantity " & _
                                       "FROM tblShopProductInventory shop_inv, tblPhysicalInventoryItems phy " & _
                                       " WHERE shop_inv.product_item_id = phy.product_item_id AND shop_inv.shop_id = phy.shop_id " & _
                                                       "AND phy.shop_id = " & intShopId & _
                                                       " AND phy.pcheck_id = (SELECT pcheck_id FROM tblPhysicalInventoryChecks " & _
                                                       "WHERE (shop_id = " & intShopId & _
                                                       ") AND (status = 'Close') AND (check_date = '" & Format(dtNewPhyAudit, "yyyy-MM-dd hh:mm:ss tt") & _
                                                       "'))"
                ' Copies each item's physical quantity from that earlier audit into closing_inv.
                intRowAffected = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)
                bolUpdateInvExpected = If(intRowAffected = 0, False, True)
                If bolUpdateInvExpected = False Then
                    ' Leaves before the activity log is written.
                    Return False
                End If
            End If


            strSQL = "SELECT pcheck_id FROM tblPhysicalInventoryChecks " & _
                   " WHERE status = 'Open' AND shop_id = " & intShopId
            Dim intPhyInvId As Integer
            ' Reads the id of the now Open audit to use as the log reference.
            intPhyInvId = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            Dim objLog As New Model.ActivityLog
            objLog.SQLType = "UPDATE"
            objLog.TableName = "tblPhysicalInventoryChecks"
            objLog.SQL = strSQL
            ' Both log writers receive trans along with the log object.
            UtilityDAL.BuildSQLLog(objLog, trans)

            objLog.FormAction = "Update"
            objLog.LogRef = intPhyInvId
            objLog.RefType = "PCheck ID"
            UtilityDAL.BuildActivityLog(objLog, trans)
            ' Commits only when the flags all hold. A False result leaves without committing, so
            ' closing the connection rolls every change back.
            If bolProdInvExpected And bolUpdatePhyInvExpected And bolUpdateProdInvExpected And bolUpdateInvExpected Then
                trans.Commit()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the newest check_date of the shop's audits with the given status, or Nothing when
    ''' none match. MAX yields NULL on no rows, dtCheckDate keeps its default, and that default
    ''' equals Nothing. The transaction lets a caller see its own uncommitted changes.
    ''' </summary>
    Public Function GetLastPhysicalDate(ByVal trans As SqlTransaction, ByVal intShopId As Integer, ByVal strStatus As String) As Date
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT max(check_date) as check_date " & _
                                         "FROM tblPhysicalInventoryChecks " & _
                   " WHERE  status = @status AND shop_id = " & intShopId
            ' A null status is sent as an empty string rather than as a null parameter.
            Dim arrParams() As SqlParameter = {New SqlParameter("@status", If(strStatus, ""))}
            Dim dtCheckDate As Date
            Dim objCheckDate As Object = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, arrParams)
            If Not IsDBNull(objCheckDate) Then dtCheckDate = objCheckDate
            If dtCheckDate <> Nothing Then
                Return dtCheckDate
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#End Region
End Class
