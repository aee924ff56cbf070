' Posts purchase invoices (GRNs) into product costing: for each calendar day between the last
' posting and the new posting date, Save recalculates a weighted average cost for every purchase
' line from that day's stock snapshot. It writes that cost to both the product item and the
' purchase inventory rows, then records a posting header. All of this runs in one SqlTransaction
' opened by Save and passed down to PostGRN, Get_GRN, Get_GRNDetail and GetGRNQtySum, so a failure
' anywhere rolls back every cost change and the header. Delete removes a posting header and,
' unless the last posting date is 1900-01-01, restores each product's average cost from the
' WeightedAvgCost stored on its latest purchase row up to that date. Each data-changing statement
' issued here is also passed to BuildSQLLog inside the same transaction. Progress forms and
' DoEvents calls keep the UI responsive during the long loops.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer
Imports Utility
Imports Utility.Utility.DateAndTimeFunctions
Imports Utility.Utility
Imports System.Text
Imports Model.DataBaseHelper
Imports System.Text.RegularExpressions

Public Class GRNPostingDAL
    Dim strZeroCost As New StringBuilder

    ' Related to GRN Costing
    Public Shared Function GetAllPostedGRNs() As DataTable
        Dim stSQL = "SELECT GRN_CostPosting_ID [Posting ID], Posting_Timestamp [Time Stamp], UserName [User], Posting_Date [Posting Date] FROM tblGRNPosting order by GRN_CostPosting_ID desc"
        Dim DataTable As New DataTable
        Dim objDB As New DALReports()
        DataTable = objDB.GetDataTable(stSQL)
        Return DataTable
    End Function
    ''' <summary>
    ''' Returns a one-cell table holding IDENT_CURRENT for tblGRNPosting, which is the last identity
    ''' generated for that table in any session. It can therefore differ from the ID a later Save
    ''' receives if another user posts in between.
    ''' </summary>
    Public Shared Function GetPostingNumber() As DataTable
        Dim stSQL = "SELECT ident_current('tblGRNPosting') "
        Dim DataTable As New DataTable
        Dim objDB As New DALReports()
        DataTable = objDB.GetDataTable(stSQL)
        Return DataTable
    End Function
    ''' <summary>
    ''' The order matters: PostGRN recalculates costs first, then the header row is inserted, and
    ''' only then is the transaction committed, so a header exists only if all cost updates
    ''' succeeded. If PostGRN reports False, the work is rolled back and False is returned; any
    ''' exception is rolled back and rethrown.
    ''' </summary>
    Public Function Save(ByVal mobjModel As Model.GRNPosting) As Boolean
        Dim mcnnConnection As New SqlConnection(CON_STR)
        Dim trans As SqlTransaction = Nothing
        Try
            Dim mSQL As String
            Dim Last_GRN_CostPosting_ID As Int64
            mcnnConnection.Open()
            trans = mcnnConnection.BeginTransaction
            If PostGRN(mobjModel, trans) = False Then
                trans.Rollback()
                Return False
            End If
            ' The insert and SELECT SCOPE_IDENTITY() run as one batch, so the scalar returned is
            ' the GRN_CostPosting_ID created by this insert. Quotes in the user name are doubled,
            ' while the timestamp and dates are embedded with their default string conversion.
            mSQL = "INSERT INTO tblGRNPosting (Posting_Timestamp, UserName,Posting_Date) Values ( '" & mobjModel.Posting_TimeStamp & "', '" & Replace(mobjModel.UserName, "'", "''") & "', '" & mobjModel.Posting_Date & " ')  Select SCOPE_IDENTITY()"
            'Save Update PostingHeader Table Record

            Last_GRN_CostPosting_ID = Convert.ToInt32(ExecuteScaler(trans, CommandType.Text, mSQL))

            ' This statement is not executed. It rebuilds the header insert with the new ID
            ' included, so the activity log records the row as it now exists.
            mSQL = "INSERT INTO tblGRNPosting (GRN_CostPosting_ID, Posting_Timestamp, UserName,Posting_Date) Values (" & Last_GRN_CostPosting_ID & ",  '" & mobjModel.Posting_TimeStamp & "', '" & Replace(mobjModel.UserName, "'", "''") & "', '" & mobjModel.Posting_Date & " ') "

            Dim objActivityLog As New Model.ActivityLog
            objActivityLog.SQLType = "INSERT"
            objActivityLog.TableName = "tblGRNPosting"
            objActivityLog.SQL = mSQL
            BuildSQLLog(objActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            ' trans is Nothing if Open failed, and Connection becomes Nothing once a transaction
            ' has committed or rolled back, so this guard avoids rolling back a finished
            ' transaction.
            If trans IsNot Nothing AndAlso trans.Connection IsNot Nothing Then trans.Rollback()
            Throw ex
        Catch ex As Exception
            If trans IsNot Nothing AndAlso trans.Connection IsNot Nothing Then trans.Rollback()
            Throw ex
        Finally
            ' Closing in Finally releases the connection whether the method succeeds, returns
            ' False or throws.
            mcnnConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reverses a posting in one transaction: it first restores average costs, then deletes the
    ''' header row, and logs both steps. The connection and transaction are opened before the Try
    ''' block.
    ''' </summary>
    Public Function Delete(ByVal mobjModel As Model.GRNPosting) As Boolean
        Dim mcnnConnection As New SqlConnection(CON_STR)
        mcnnConnection.Open()
        Dim trans As SqlTransaction = mcnnConnection.BeginTransaction
        Try
            Dim DataTable As New DataTable
            Dim strSQL As String = ""
            Dim stSQL1 As String
            Dim stSQL As String

            ' When the last posting date is 1900-01-01, costs are left untouched and only the
            ' header is removed.
            If mobjModel.Last_Posting_Date <> #1900-01-01# Then
                ' ROW_NUMBER, partitioned by product and ordered by transaction_date descending,
                ' picks each product's latest Purchase row on or before the last posting date.
                ' That row's WeightedAvgCost, written there by PostGRN, becomes Avg_Cost_Price
                ' again. Because of the inner join, items with no such row keep their current
                ' cost.
                stSQL1 = "update tblproductItem set Avg_Cost_Price = SubQry.WeightedAvgCost " & _
                        "From tblproductItem It inner join  (SELECT t.Product_item_id,t.transaction_date, WeightedAvgCost FROM  " & _
                        "(SELECT Product_item_id ,transaction_date, WeightedAvgCost  " & _
                        ",ROW_NUMBER() OVER (PARTITION BY Product_item_id " & _
                        "ORDER BY transaction_date desc) AS GroupOrder  FROM tblProductionInventory " & _
                        "WHERE batch_type='Purchase' and  " & _
                        "transaction_date <= '" & mobjModel.Last_Posting_Date.ToString("yyyy-MM-dd hh:mm:ss tt") & "'  and Product_item_id IS NOT NULL) T WHERE  GroupOrder = 1) SubQry " & _
                        "on It.Product_item_id = SubQry.Product_item_id "

                ExecuteNonQuery(trans, CommandType.Text, stSQL1)
                Dim objActivityLog As New Model.ActivityLog
                objActivityLog.SQLType = "Update"
                objActivityLog.TableName = "tblproductItem"
                objActivityLog.SQL = stSQL1
                BuildSQLLog(objActivityLog, trans)
            End If


            stSQL = "DELETE FROM tblGRNPosting WHERE GRN_CostPosting_ID = ' " & mobjModel.GRN_CostPosting_ID & "'"
            ExecuteNonQuery(trans, CommandType.Text, stSQL)
            Dim objActivityLog1 As New Model.ActivityLog
            objActivityLog1.SQLType = "DELETE"
            objActivityLog1.TableName = "tblGRNPosting"
            objActivityLog1.SQL = stSQL
            BuildSQLLog(objActivityLog1, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            mcnnConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Recalculates the weighted average cost for every purchase line of invoices dated from
    ''' Last_Posting_Date to Posting_Date, one day at a time, so each day starts from the costs
    ''' written for earlier days. It works only inside the caller's transaction, never commits, and
    ''' either returns True or throws.
    ''' </summary>
    Private Function PostGRN(ByVal mobjModel As Model.GRNPosting, ByVal trans As SqlTransaction) As Boolean
        Dim strCondition As String = ""
        Dim OldRate As Double
        Dim NewRate As Double
        Dim NewAvgCost As Double
        Dim InvoiceQty As Double
        Dim dt As DataTable
        Dim dtDetail As DataTable
        Dim dtStockForGRN As DataTable
        Dim TransactionAmount As Double
        Dim strSQL As String
        Dim DataTable As DataTable
        Dim LastPostingDate As Date
        Dim Day_Loop As Integer
        Dim Lin_Loop As Integer
        Dim Sup_Loop As Integer
        Dim OIQ As Double
        Dim dataView As DataView
        Dim dtPrevStock As DataTable
        Dim oRowPrev As DataRow
        Dim oldAUPQty As Double
        Dim oldAUPValue As Double
        Try
            'Get GRNs (Purchase Invoices) which are not posted yet.
            'Invoices to be taken based on Invoice Date Not Post date or time.
            'Invoice date is the actual business/accounting date whereas post date/time
            'is used for audit trail purposes to indicate when user had posted the invoices in the
            'system. 

            LastPostingDate = mobjModel.Last_Posting_Date
            OldRate = 0
            oldAUPQty = 0
            OIQ = 0
            NewRate = 0
            NewAvgCost = 0
            oldAUPValue = 0


            Dim GRNDAL As New GRNDAL()
            TransactionAmount = 0

            If strZeroCost Is Nothing Then
                strZeroCost = New StringBuilder
            End If

            Dim mintIndex As Integer = 0
            ' Excludes invoices numbered ClosingInv. BETWEEN includes both end timestamps, which
            ' are formatted with a 12-hour clock and an AM/PM designator.
            strCondition = " Where (tblSupplierInvoice.invoice_no <> 'ClosingInv')  " + " AND " & _
                              " tblSupplierInvoice.invoice_date between '" & mobjModel.Last_Posting_Date.ToString("yyyy-MM-dd hh:mm:ss tt") & _
                              "' AND '" & mobjModel.Posting_Date.ToString("yyyy-MM-dd hh:mm:ss tt") & "'"

            Dim frm As frmProgressBar_Dynamic = ShowProgressBar_Dynamic("frmGRNPosting", 10, "Getting GRNs for " & Format(LastPostingDate, "dd-MMM-yyyy hh:mm:ss tt"))
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            frm.PB.Value += 5
            ' Rows come back ordered by invoice date and then invoice ID, which the day loop
            ' relies on when it takes its first and last dates from the first and last rows.
            dt = Get_GRN(trans, strCondition, False)
            frm.PB.Value += 5
            frm.Dispose()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            If dt.Rows.Count > 0 Then
                ' Assigning the formatted text to a Date keeps only the day, so the walk starts at
                ' midnight of the earliest invoice date.
                LastPostingDate = Format(dt.Rows(0)("Invoice Date"), "yyyy-MM-dd")

                ' Runs once per calendar day from the first to the last invoice date inclusive.
                ' For example, invoices on the 3rd and the 5th give a DateDiff of 2 and passes for
                ' the 3rd, 4th and 5th, even if no invoice is dated the 4th.
                For Day_Loop = 0 To DateDiff(DateInterval.Day, CDate(Format(dt.Rows(0)("invoice date"), "yyyy-MM-dd")), CDate(Format(dt.Rows(dt.Rows.Count - 1)("invoice date"), "yyyy-MM-dd")))
                    ' mintIndex is 0 on the first pass and 1 afterwards, so the first day is used
                    ' as it is and each later pass moves one day forward.
                    LastPostingDate = DateAdd(DateInterval.Day, mintIndex, LastPostingDate)
                    mintIndex = 1
                    'Get StockForGRN: Gets stock for sales upto this posting date
                    strSQL = "SP_Stock_for_GRN1 '" & Format(LastPostingDate, "yyyy-MM-dd") & "', 'GRN'"
                    Dim objDB As New DALReports()
                    dtStockForGRN = objDB.GetDataTable(strSQL, trans)
                    frm = ShowProgressBar_Dynamic("frmGRNPosting", 10, "Executing SP for Stock for " & Format(LastPostingDate, "dd-MMM-yyyy"))
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    frm.PB.Value += 5
                    ' Making Product_Item_ID the primary key lets Rows.Find look up a product
                    ' directly. A snapshot that lists the same product twice raises a constraint
                    ' error here, which aborts the whole posting.
                    Dim uniqueConstraint As UniqueConstraint = New UniqueConstraint("PID", dtStockForGRN.Columns("Product_Item_ID"), True)
                    dtStockForGRN.Constraints.Add(uniqueConstraint)
                    frm.PB.Value += 5
                    frm.Dispose()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    ' Keeps only the invoices dated within this day, from 00:00:00 to 23:59:59.
                    dataView = GetFilterDataFromDataTable(dt, "[Invoice Date] >= '#" + Format(LastPostingDate, "yyyy-MM-dd 00:00:00") + "#' and [Invoice Date] <= '#" + Format(LastPostingDate, "yyyy-MM-dd 23:59:59") + "#'", "")
                    dtPrevStock = dataView.ToTable
                    'Get GRN for this posting date
                    For Sup_Loop = 0 To dtPrevStock.Rows.Count - 1
                        ' Purchase lines are fetched one invoice at a time, by shop and batch
                        ' number.
                        dtDetail = Get_GRNDetail(CType(dtPrevStock.Rows(Sup_Loop)("Shop_ID").ToString(), Integer), dtPrevStock.Rows(Sup_Loop)("Batch No").ToString(), trans)
                        frm = ShowProgressBar_Dynamic("frmGRNPosting", dtDetail.Rows.Count, "Updating GRN Cost for " & Format(LastPostingDate, "dd-MMM-yyyy"))
                        For Lin_Loop = 0 To dtDetail.Rows.Count - 1

                            System.Windows.Forms.Application.DoEvents()
                            System.Windows.Forms.Application.DoEvents()
                            frm.PB.Value += 1

                            ' Gets the quantity of the same product name, in the same shop,
                            ' purchased after this line and before the posting date; it is
                            ' subtracted from the snapshot quantity below. The posting date is
                            ' passed as day-only text, so its time is dropped and the bound is
                            ' midnight at the start of that day.
                            TransactionAmount = GetGRNQtySum(dtPrevStock.Rows(Sup_Loop)("Shop_ID").ToString(), Convert.ToDateTime(dtDetail.Rows(Lin_Loop)("transaction_date")), mobjModel.Posting_Date.ToString("dd-MMM-yyyy"), dtDetail.Rows(Lin_Loop)("Product Name"), trans)

                            'Get last average cost
                            strSQL = "Select Avg_Cost_Price from tblProductITem  WHERE (Product_Item_ID = " & dtDetail.Rows(Lin_Loop)("Product_Item_ID") & ") "
                            Dim objDBCost As New DALReports()
                            DataTable = objDBCost.GetDataTable(strSQL, trans)
                            ' Val over the concatenated string turns a NULL cost into 0. A missing
                            ' product item row makes Rows(0) throw, which aborts the posting.
                            OldRate = Val("" & DataTable.Rows(0)("Avg_Cost_Price"))
                            ' A product absent from the day's stock snapshot has no available
                            ' quantity.
                            oRowPrev = dtStockForGRN.Rows.Find(dtDetail.Rows(Lin_Loop)("Product_Item_ID"))

                            If (oRowPrev IsNot Nothing) Then
                                oldAUPQty = CType(oRowPrev("AvailableQty").ToString(), Double)
                            Else
                                oldAUPQty = 0
                            End If
                            ' Total Qty, from Get_GRNDetail, already includes the free sampling
                            ' and scheme units divided by the purchase factor.
                            OIQ = CType(dtDetail.Rows(Lin_Loop)("Total Qty"), Double)
                            NewRate = Math.Round(dtDetail.Rows(Lin_Loop)("Rate"), Utility.Utility.gintAmountRound)
                            ' The stock held before this line is the snapshot quantity minus this
                            ' receipt minus later receipts, floored at 0 two lines below. For
                            ' example, a snapshot of 50, a line of 20 and later receipts of 10
                            ' give 20.
                            oldAUPValue = oldAUPQty - OIQ - TransactionAmount
                            InvoiceQty = dtDetail.Rows(Lin_Loop)("Qty/Unit")
                            If oldAUPValue < 0 Then oldAUPValue = 0
                            ' For units other than Pcs, the old stock and the line quantity are
                            ' both scaled by the purchase factor. For example, old rate 2, factor
                            ' 12, old quantity 20, line quantity 5 and rate 30 give (2*12*20 +
                            ' 5*30) / (20*12 + 5*12) = 630 / 300 = 2.1.
                            If (dtDetail.Rows(Lin_Loop)("Unit") <> "Pcs") Then
                                NewAvgCost = ((OldRate * InvoiceQty * oldAUPValue) + (OIQ * NewRate)) / _
                                IIf(oldAUPValue + OIQ = 0, 1, (oldAUPValue * InvoiceQty) + (OIQ * InvoiceQty))
                            Else
                                ' For Pcs this is a plain weighted average: old rate 10, old
                                ' quantity 20, line quantity 20 and rate 13 give (200 + 260) / 40
                                ' = 11.5. In either branch, when both quantities are zero the
                                ' divisor becomes 1 and the cost written is 0.
                                NewAvgCost = ((OldRate * oldAUPValue) + (OIQ * NewRate)) / _
                                IIf(oldAUPValue + OIQ = 0, 1, (oldAUPValue + OIQ))
                            End If


                            ' The new cost becomes the product item's current average, so the next
                            ' line or day for the same product starts from it.
                            strSQL = "UPDATE    tblProductItem  SET Avg_Cost_Price = " & NewAvgCost & _
                             " WHERE     (Product_Item_ID = " & dtDetail.Rows(Lin_Loop)("Product_Item_ID") & ")"
                            ExecuteNonQuery(trans, CommandType.Text, strSQL)
                            Dim objActivityLog As New Model.ActivityLog
                            objActivityLog.SQLType = "Update"
                            objActivityLog.TableName = "tblProductItem"
                            objActivityLog.SQL = strSQL
                            BuildSQLLog(objActivityLog, trans)
                            ' The same cost is stored on this invoice's purchase rows for the
                            ' product and shop, and Delete later reads these WeightedAvgCost
                            ' values to restore costs.
                            strSQL = "Update tblProductionInventory set WeightedAvgCost = " & NewAvgCost
                            strSQL = strSQL + " where  (batch_no = '" & Replace(dtPrevStock.Rows(Sup_Loop)("Batch No").ToString(), "'", "''") & "') and (product_item_id = '" & dtDetail.Rows(Lin_Loop)("Product_Item_ID") & "') and (shop_id = '" & dtPrevStock.Rows(Sup_Loop)("Shop_ID") & "')" & " AND batch_type = 'Purchase'"
                            ExecuteNonQuery(trans, CommandType.Text, strSQL)
                            ' The log object from the first update is reused, now with ShopID set.
                            objActivityLog.SQLType = "Update"
                            objActivityLog.TableName = "tblProductionInventory"
                            objActivityLog.ShopID = dtPrevStock.Rows(Sup_Loop)("Shop_ID")
                            objActivityLog.SQL = strSQL
                            BuildSQLLog(objActivityLog, trans)

                        Next
                        ' Assembly costs are refreshed once per invoice, after all its lines are
                        ' costed, and only when the configuration value is exactly the text True.
                        If GetSystemConfigurationValue("Enable_AutoupdatAssembly_CostPrice") = "True" Then
                            Dim objGRNDAL As New GRNDAL
                            objGRNDAL.AutoUpdate_AssemblyCost(dtDetail, trans, False)
                        End If

                        frm.Dispose()
                        System.Windows.Forms.Application.DoEvents()
                        System.Windows.Forms.Application.DoEvents()
                    Next
                Next

            End If

            Return True


        Catch ex As Exception
            Throw ex


        End Try
    End Function
    ''' <summary>
    ''' Loads each row's GRN record through GRNDAL.RetrieveRecord by shop and batch; each batch
    ''' number must convert to a Double.
    ''' </summary>
    Private Shared Function GRNPosting(ByVal dt As DataTable) As Boolean
        Dim objGRNDAL As New GRNDAL
        Dim DataTable As DataTable
        Dim intCount As Integer
        For intCount = 0 To dt.Rows.Count - 1
            DataTable = objGRNDAL.RetrieveRecord(CType(dt.Rows(intCount)("Shop_ID").ToString(), Integer), CType(dt.Rows(intCount)("Batch No").ToString(), Double), False)
        Next
    End Function
    ''' <summary>
    ''' Returns the purchase lines of one GRN, identified by shop and batch, for active products
    ''' that have a current price row. The product code is the product number alone when
    ''' product_code_only is true, and otherwise number, size code and colour code. Unit defaults to
    ''' Pcs and Qty/Unit to 1 when unset, which decides the branch taken in PostGRN. Total Qty adds
    ''' the sampling and scheme units divided by the factor to transfer_quantity, so 6 free units
    ''' with factor 12 and 10 transferred give 10.5.
    ''' </summary>
    Private Function Get_GRNDetail(ByVal Shop_ID As Integer, ByVal Batch_No As String, ByVal trans As SqlTransaction) As DataTable
        Dim strProductCode As String = " dbo.tblDefProducts.Product_number " & _
            IIf(CType(GetSystemConfigurationValue("product_code_only"), Boolean), "", "+ '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code")
        Dim strSQL As String = _
       "SELECT     dbo.tblProductionInventory.Product_Item_ID,dbo.tblProductionInventory.transaction_date, dbo.tblDefProducts.product_id, " & _
                       "  " & strProductCode & " AS Product, " & _
                       " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_code AS [Size], dbo.tblDefCombinitions.field_name AS Color, " & _
                       " isNULL(dbo.tblProductionInventory.Purchase_Unit, 'Pcs') AS Unit, dbo.tblDefProductPrice.product_price AS [R Price], " & _
                       " isNULL(dbo.tblProductionInventory.Purchase_factor, 1) AS [Qty/Unit], " & _
                       " dbo.tblDefProductPrice.product_price * isNULL(dbo.tblProductionInventory.Purchase_factor, 1) AS [RP Unit], " & _
                       " dbo.tblProductionInventory.Gross_Unit_Price  AS Rate, " & _
                       "dbo.tblProductionInventory.Product_distcount AS [Disc%], " & _
                       " dbo.tblProductionInventory.Product_Discount_amount   AS [Disc Amt], " & _
                       "dbo.tblProductionInventory.Sale_Tax AS [ST%], " & _
                       " dbo.tblProductionInventory.Sale_Tax_Amount   AS [ST Amt], " & _
                       " (dbo.tblProductionInventory.Gross_Unit_Price - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) + " & _
                       " isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0)) AS [N Rate], " & _
                       " IsNULL(Total_Expanse_PerUnit, 0 ) as [Other Cost] , " & _
                       " ( (dbo.tblProductionInventory.Gross_Unit_Price - isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) + " & _
                       " isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0)) + IsNULL(Total_Expanse_PerUnit, 0 ) ) as [Net Cost PU], " & _
                       " 1 AS [Order Qty], " & _
                       "  0 AS [Received Qty], 1 AS [Balance Qty], isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) AS [Pack Qty], " & _
                       " (isNULL(dbo.tblProductionInventory.Purchase_qty, dbo.tblProductionInventory.transfer_quantity) * (isNULL(dbo.tblProductionInventory.Gross_Unit_Price, 0) - " & _
                       " isNULL(dbo.tblProductionInventory.Product_Discount_amount, 0) + " & _
                       " isNULL(dbo.tblProductionInventory.Sale_Tax_Amount, 0))) " & _
                       " AS [Total Amt], dbo.tblProductionInventory.Product_Sampling AS Sampling, dbo.tblProductionInventory.Product_scheme AS Scheme, " & _
                       " dbo.tblProductionInventory.Product_Sampling + dbo.tblProductionInventory.Product_scheme AS FOC, " & _
                       " (isNull(dbo.tblProductionInventory.Product_Sampling, 0) + isNULL(dbo.tblProductionInventory.Product_scheme, 0)) " & _
                       " / (isNULL(dbo.tblProductionInventory.Purchase_factor, 1)) + isNULL(dbo.tblProductionInventory.transfer_quantity,0) AS [Total Qty], " & _
                       " tblProductionInventory.Product_Unit_Price  AS [Cost Price], " & _
                       " dbo.tblProductionInventory.transfer_quantity AS [Unit Qty], dbo.tblProductionInventory.product_batch_no AS [Product Batch No], " & _
                       " Convert(varchar(10), dbo.tblProductionInventory.expiry_date, 103) AS [Expiry Date], " & _
                       " dbo.tblProductionInventory.comments AS Comments, 'Delete' AS [Delete], " & _
                       " dbo.tblProductionInventory.product_ref_no AS [FOC Qty], dbo.tblDefProducts.Cost_Type AS [Product Cost Type], " & _
                       " ISNULL(dbo.tblProductionInventory.Tax_At_Retail_Price, 0) AS [Tax At Retail Price], dbo.tblProductionInventory.pro_Weight AS [Count] " & _
                       " FROM         dbo.tblDefSizes INNER JOIN " & _
                       "                      dbo.tblDefProducts INNER JOIN " & _
                       "                      dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                       "                      dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id ON " & _
                       "                       dbo.tblDefSizes.size_id = dbo.tblProductItem.Size_ID INNER JOIN " & _
                       "                      dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID INNER JOIN " & _
                       "                      dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                        " WHERE     (dbo.tblDefProducts.status = 1) AND (dbo.tblProductionInventory.shop_id = '" & Shop_ID & "') AND (dbo.tblProductionInventory.Batch_No = '" & Replace(Batch_No, "'", "''") + "') AND " & _
                       "                       (dbo.tblDefProductPrice.end_date IS NULL) and tblproductioninventory.Batch_Type = 'Purchase'"
        Dim objDB As New DALReports()
        Return objDB.GetDataTable(strSQL, trans)
    End Function
    ''' <summary>
    ''' With ForMasterRecord set, only invoice dates are returned. Otherwise it returns full invoice
    ''' rows joined with the total Purchase quantity per shop and batch, the payable supplier
    ''' account entry and the PO number. strCondition is placed after the joins and before ORDER BY,
    ''' so it must be empty or start with WHERE.
    ''' </summary>
    Private Function Get_GRN(ByVal trans As SqlTransaction, Optional ByVal strCondition As String = "", Optional ByVal ForMasterRecord As Boolean = False) As DataTable
        'Get Data in DataTable
        Dim strSQL As String
        Dim DataAdapter As SqlDataAdapter
        Try
            If ForMasterRecord = True Then
                strSQL = " SELECT tblSupplierInvoice.invoice_date AS [Invoice Date] FROM tblSupplierInvoice  " & strCondition & " order by  tblSupplierInvoice.invoice_date"
                DataAdapter = New SqlDataAdapter(strSQL, CON_STR)
                Dim objDB As New DALReports()
                Return objDB.GetDataTable(strSQL, trans)
            Else
                strSQL = " SELECT     tblSupplierInvoice.invoice_id, tblSupplierInvoice.invoice_no AS [Invoice No], tblSupplierInvoice.invoice_date AS [Invoice Date], A.Qty AS [Qty], " & _
              "              tblSupplierInvoice.shop_id, tblSupplierInvoice.supplier_id, tblSupplierInvoice.invoice_amount AS [Amount], tblSupplierInvoice.payment_mode, " & _
              "              tblSupplierInvoice.due_date, tblSupplierInvoice.bill_no AS [Bill No], tblSupplierInvoice.bill_date AS [Bill Date], tblSupplierInvoice.batch_no AS [Batch No], " & _
              "              tblSupplierInvoice.adjustment_amount, tblSupplierAccounts.supp_account_id, tblSupplierInvoice.po_id AS [PO ID], tblSupplierInvoice.sales_tax, " & _
              "              tblSupplierInvoice.GRN_Comment, tblPurchaseOrders.po_no AS [PO], tblSupplierAccounts.transaction_type  " & _
              "             , tblSupplierInvoice.LoadingExp, tblSupplierInvoice.FreightExp, tblSupplierInvoice.OtherExp, IsAssembly " & _
              " FROM         tblSupplierInvoice Left OUTER JOIN " & _
                                     "  (SELECT     shop_id, Batch_No, SUM(transfer_quantity) AS Qty" & _
                                     "    From tblProductionInventory where batch_Type  = 'Purchase'" & _
                                     "      GROUP BY shop_id, Batch_No) A ON A.shop_id = tblSupplierInvoice.shop_id AND A.Batch_No = tblSupplierInvoice.batch_no LEFT OUTER JOIN " & _
              "              tblSupplierAccounts ON tblSupplierInvoice.invoice_id = tblSupplierAccounts.transaction_id AND " & _
              "              tblSupplierInvoice.shop_id = tblSupplierAccounts.shop_id AND tblSupplierAccounts.transaction_type = '" & EnumTransactionType.Payable.ToString() & "' LEFT OUTER JOIN " & _
              "              tblPurchaseOrders ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id " & strCondition & " order by  tblSupplierInvoice.invoice_date, tblSupplierInvoice.invoice_id"
                DataAdapter = New SqlDataAdapter(strSQL, CON_STR)
                Dim objDB As New DALReports()
                Return objDB.GetDataTable(strSQL, trans)

            End If

        Catch SqlEx As SqlException
            Throw SqlEx
        Catch Ex As Exception
            Throw Ex
        Finally
            DataAdapter = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sums Total Qty, using the same formula as Get_GRNDetail, over Purchase rows with
    ''' transaction_date strictly between transDate and postingDate. Rows must match the product
    ''' name and shop, belong to an active product and have a current price. Dates are sent in
    ''' invariant ISO format with milliseconds, so the server parses them the same way regardless of
    ''' culture. Matching is by item name, so every size and colour that shares the name is counted.
    ''' </summary>
    Public Function GetGRNQtySum(ByVal Shop_ID As Integer, ByVal transDate As Date, ByVal postingDate As Date, ByVal productName As String, ByVal trans As SqlTransaction) As Double
        Try
            Dim strSQL As String = " SELECT sum( (ISNULL(tblProductionInventory.Product_Sampling, 0) " & _
   "    + ISNULL(tblProductionInventory.Product_scheme, 0)) / ISNULL(tblProductionInventory.Purchase_factor, 1) " & _
   "    + ISNULL(tblProductionInventory.transfer_quantity,0)) AS [Total Qty] " & _
" FROM         tblDefSizes INNER JOIN  tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
"     tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ON tblDefSizes.size_id = tblProductItem.Size_ID INNER JOIN " & _
"     tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN  " & _
"     tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " & _
" Where 1=1 and (dbo.tblDefProducts.status = 1) and dbo.tblDefProducts.item_name = '" & Replace(productName, "'", "''") & "' AND (dbo.tblProductionInventory.shop_id = '" & Shop_ID & "') " & _
" AND   (dbo.tblDefProductPrice.end_date IS NULL) and tblproductioninventory.Batch_Type = 'Purchase' and tblProductionInventory.Transaction_date " & _
" > '" & transDate.ToString("yyyy-MM-ddTHH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture) & "' and   tblProductionInventory.Transaction_date < '" & postingDate.ToString("yyyy-MM-ddTHH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture) & "' "
            Dim objDB As New DALReports()
            Dim dt As DataTable = objDB.GetDataTable(strSQL, trans)
            Dim Qty As Double = 0
            If dt.Rows.Count > 0 Then
                ' SUM over no matching rows yields NULL, which becomes 0 here; any other value is
                ' converted from text back to Double.
                Qty = IIf(dt.Rows(0)(0).ToString = "", 0, dt.Rows(0)(0).ToString)
            End If
            Return Qty
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
