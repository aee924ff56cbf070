Imports Utility.Utility
Imports DAL
Imports DAL.Reports


''' <summary>
''' Report form that builds one grid row for each selected shop over the chosen date range. Each row
''' combines sales, head-office receipts, the receivable balance, stock received and closing stock.
''' ShowResult builds the grid's table in memory and runs several queries per shop through
''' DALReports. Some helper methods return a value (GetReceivable, GetDiscount, GetMemFee,
''' GetMemFeeNew). GetStockClosing only builds SQL text for ShowResult to run. Most IGeneral members
''' are empty or disable entry buttons, because the form only reads data.
''' </summary>
Public Class rptFranchiseMovementANDAccountReport

    Implements IGeneral

    ''' <summary>
    ''' Security entries for this form, keyed by control name. The Load handler fills this
    ''' collection before it calls ApplySecurity, which reads it. A control name that has no entry
    ''' yields Nothing, and ApplySecurity treats that as no permission for the matching button.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection


#Region "Interface  Implementation"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub
    ''' <summary>
    ''' Only the shop list is configured here, and Condition is ignored. Exceptions are rethrown to
    ''' the caller; in the Load handler that caller shows them as an error message.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ConfigureControl()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' Called by ShowResult after RetrieveStructure, because the loop walks the columns that call
    ''' creates from the in-memory table. The numeric column indexes below assume the column order
    ''' defined by EnumGrid. Errors are shown as a message here rather than rethrown, so ShowResult
    ''' still sets the grid title and closes the progress bar when formatting fails.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Every column first loses any format string. ShopID is then hidden and Shop is left
            ' as plain text. Every other column gets a Sum total in the footer and right-aligned
            ' cells and header.
            For Each c As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                c.FormatString = String.Empty
                If c.Index = EnumGrid.ShopID Then
                    c.Visible = False
                ElseIf c.Index = EnumGrid.Shop Then
                    Continue For
                Else
                    c.AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    c.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    c.HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                End If
            Next
            ' Quantity columns (2, 6, 8) take gintQtyRound decimals and amount columns (3, 4, 5,
            ' 7, 9) take gintAmountRound. A rounding of 2 builds "###,###,##0.00", so 1234.5 shows
            ' as 1,234.50. A rounding of 0 gives "###,###,##0" with no decimal point. The same
            ' pattern is set as the total format, so the footer sums show the same precision as
            ' the cells.
            grdAllRecords.RootTable.Columns(2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(8).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))


            ' Two header lines give long captions such as Received Stock Amount room to wrap over
            ' the narrow numeric columns.
            grdAllRecords.RootTable.HeaderLines = 2


            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' MoveFirst enables all four navigation buttons, while NewRecord and Blank disable them. Any
    ''' other mode leaves their state unchanged. Within this form it is called only from
    ''' ApplySecurity, with Blank.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.NewRecord Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.MoveFirst Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Blank Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub
    ''' <summary>
    ''' Must run after mobjControlList is filled in the Load handler, since the export and print
    ''' checks index that collection. Record-editing buttons are disabled whatever Mode is passed,
    ''' because the form only reports. The grid stays enabled so the results can be browsed and
    ''' totalled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Blank, "")
            grdAllRecords.Enabled = True
            ' Export and print stay enabled only when the security collection holds an entry under
            ' that exact key. A missing key returns Nothing and disables the button.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: at least one product line item,
    ''' then at least one shop, then a From date not later than the To date. Each failure shows its
    ''' message, moves focus to the offending control and returns False. ShowResult then exits
    ''' without running any query. Mode and Condition are ignored.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If

            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If

            ' Full DateTime values are compared. A From value carrying a time of day therefore
            ' fails against a To value at midnight of the same date.
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

#End Region


    Private pvOrderByFields As String = String.Empty

    ''' <summary>
    ''' Builds the result table column by column, then fills one row per selected shop. A sales
    ''' query gives quantity and net amount, and a head-office account query gives receipts.
    ''' GetReceivable gives the balance owed, and a transfer query gives stock received. The SQL
    ''' from GetStockClosing gives closing stock, whose amount is then scaled by GetDiscount. The
    ''' table is bound to the grid only after every shop is done. Any exception closes the progress
    ''' bar and restores the cursor before being rethrown to btnGenerateReport_Click.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim sbQuery As New System.Text.StringBuilder
            Dim strDateFormat As String
            Dim dblSalesQty As Double = 0
            Dim dblSalesAmount As Double = 0
            Dim dblClosinStockQty As Double = 0
            Dim dr As DataRow
            Dim drQuery As DataRow
            Dim dtResult As DataTable
            Dim ms As DataColumn

            ' Validation runs before the cursor or progress bar change, so a failed check leaves
            ' the form as it was.
            If Not IsValidate() Then
                Exit Sub
            End If


            ' The wait cursor and progress bar go up before the long run of queries. The repeated
            ' Application.DoEvents calls let the form repaint and the progress display move while
            ' all the work runs on the UI thread.
            Cursor = Cursors.WaitCursor
            ShowProgressBar("", Me)
            Application.DoEvents()
            ' Every date embedded in the SQL text below uses this yyyy-MM-dd pattern. Text in this
            ' form compares correctly, as a string, against the first ten characters of a
            ' style-120 conversion of a sale date.
            strDateFormat = "yyyy-MM-dd"

            dtResult = New DataTable()


            Application.DoEvents()
            ' Columns must be added in EnumGrid order, because rows are filled by enum index and
            ' ApplyGridSettings formats the grid columns by position. The measures are typed
            ' Double so the grid can sum them in the footer.
            ms = New DataColumn("Shop ID", GetType(Int32))
            ms.Caption = "Shop ID"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Shop", GetType(String))
            ms.Caption = "Shop"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Sales Qty", GetType(Double))
            ms.Caption = "Sales Qty"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Sales Amount", GetType(Double))
            ms.Caption = "Sales Amount"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Receipt Amount", GetType(Double))
            ms.Caption = "Receipt Amount"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Receivable Amount", GetType(Double))
            ms.Caption = "Receivable Amount"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Received Stock Qty", GetType(Double))
            ms.Caption = "Received Stock Qty"

            dtResult.Columns.Add(ms)
            ms = New DataColumn("Received Stock Amount", GetType(Double))
            ms.Caption = "Received Stock Amount"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Closing Stock Qty", GetType(Double))
            ms.Caption = "Closing Stock Qty"
            dtResult.Columns.Add(ms)
            Application.DoEvents()
            ms = New DataColumn("Closing Stock Amount", GetType(Double))
            ms.Caption = "Closing Stock Amount"
            dtResult.Columns.Add(ms)
            Application.DoEvents()

            Dim drv As DataRowView
            ' Each selected item is a DataRowView from the shop list's source, read through its
            ' "Shop ID" and "Shop" columns. One result row is added per selected shop, even when
            ' every query for that shop returns nothing.
            For Each o As Object In lstShopInfo.ListItem.SelectedItems
                Application.DoEvents()
                drv = DirectCast(o, DataRowView)
                dr = dtResult.NewRow()
                ' The shop id is stored first because every query built below takes it back out of
                ' dr.Item(EnumGrid.ShopID).
                dr.Item(EnumGrid.ShopID) = drv("Shop ID")
                dr.Item(EnumGrid.Shop) = drv("Shop")
                sbQuery = New System.Text.StringBuilder

                Application.DoEvents()
                Application.DoEvents()

                ' Net sales amount per shop. Gross unit_price * qty is scaled by the SalesMarge
                ' factor. From that are subtracted the product discount per unit scaled by
                ' PDistMarge, the member discount per unit scaled by MemMarge, and the market
                ' discount scaled by MktMarge (not multiplied by qty). A factor missing through
                ' the outer join counts as 1. Example: price 100, qty 2, factor 0.8, and a product
                ' discount of 10 per unit with factor 0.9, with no other discounts, gives 160 - 18
                ' = 142.
                sbQuery.AppendLine(" SELECT     tblsales.shop_id ,'(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name as shop_name, SUM(ISNULL(tblSalesLineItems.qty, 0)) AS qty, SUM(ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0)")
                sbQuery.AppendLine("               * isnull(SalesMarge.Discount,1) - (ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
                sbQuery.AppendLine("               * isnull(PDistMarge.Discount,1) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
                sbQuery.AppendLine("               * isnull(MemMarge.Discount,1) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) * isnull(MktMarge.Discount,1))) AS FanNetAmt ")
                sbQuery.AppendLine(" FROM         tblDefProducts INNER JOIN")
                sbQuery.AppendLine("tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN")
                sbQuery.AppendLine(" tblSales INNER JOIN")
                sbQuery.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN")
                sbQuery.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON")
                sbQuery.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN")
                sbQuery.AppendLine(" tblDefShops ON tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN")
                ' Each LEFT OUTER JOIN subquery picks, for one discount_id, the sharing row whose
                ' start_date to end_date span contains the From date. The ids map as 1 to
                ' SalesMarge, 2 to MemMarge, 3 to PDistMarge and 4 to MktMarge. A NULL end_date
                ' means the row is still open. The factor is computed as (100 -
                ' discount_percentage) / 100, and the rate valid on the From date is applied to
                ' the whole range.
                sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
                sbQuery.AppendLine(" From tblDefShopCommissionSharing")
                sbQuery.AppendLine(" WHERE  ( shop_id IN (" & dr.Item(EnumGrid.ShopID) & ")) and   (discount_id = 1)" & _
                                       "and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL))) " & _
                                                                "SalesMarge ON SalesMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")

                sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
                sbQuery.AppendLine(" From tblDefShopCommissionSharing")
                sbQuery.AppendLine(" WHERE   ( shop_id IN (" & dr.Item(EnumGrid.ShopID) & ")) and   (discount_id = 2)" & _
                       "and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL))) " & _
                                                            "MemMarge ON MemMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
                sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
                sbQuery.AppendLine(" From tblDefShopCommissionSharing")
                sbQuery.AppendLine(" WHERE  ( shop_id IN (" & dr.Item(EnumGrid.ShopID) & ")) and    (discount_id = 3)" & _
                      "and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL))) " & _
                                                         "PDistMarge ON PDistMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
                sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
                sbQuery.AppendLine(" From tblDefShopCommissionSharing")
                sbQuery.AppendLine(" WHERE     ( shop_id IN (" & dr.Item(EnumGrid.ShopID) & ")) and (discount_id = 4) and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date " & _
                                    "AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL)))) MktMarge ON MktMarge.shop_id = tblSales.shop_id")
                ' The query is restricted to the current shop and grouped by that shop, so it
                ' yields at most one row for ReturnDataRow.
                sbQuery.AppendLine("   WHERE   tblDefShops.shop_id IN (" & dr.Item(EnumGrid.ShopID) & ")")
                Application.DoEvents()

                ' When the decrypted Version setting differs from "1", an explicit filter on
                ' tblsales.shop_id is appended as well.
                If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version").ToString.Trim, SymmetricEncryption.mconEncryptionKey) <> "1" Then
                    sbQuery.AppendLine(" AND tblsales.shop_id IN(" & dr.Item(EnumGrid.ShopID) & ")")
                End If

                ' The product filter from ctrlProductSelection is appended with its current-price
                ' clause removed, because this query does not join tblDefProductPrice. Replace
                ' only removes that exact text with that exact casing.
                sbQuery.AppendLine(" AND " & ctrlProductSelection.WhereString.Replace("AND tblDefProductPrice.end_date Is Null", ""))
                ' Sale dates are cut to their yyyy-MM-dd text and compared as strings. Both the
                ' whole From day and the whole To day are therefore included, whatever the time of
                ' sale.
                sbQuery.AppendLine("  And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) <= '" & Format(dtpToDate.Value, strDateFormat) & _
                                                     "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & Format(dtpFromDate.Value, strDateFormat) & "'")
                sbQuery.AppendLine("   GROUP BY tblsales.shop_id ,'(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name  ORDER BY shop_name")
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Dim db As New DALReports
                ' When ReturnDataRow gives Nothing, meaning no sales matched, the sales cells of
                ' the new row stay DBNull.
                drQuery = db.ReturnDataRow(sbQuery.ToString, Nothing)
                If drQuery IsNot Nothing Then
                    dr.Item(EnumGrid.SalesQty) = drQuery.Item("qty")
                    dr.Item(EnumGrid.SalesAmount) = drQuery.Item("FanNetAmt")
                End If
                sbQuery = Nothing

                sbQuery = New System.Text.StringBuilder
                Application.DoEvents()
                ' Sums this shop's account transactions posted against the 'Head Office' account
                ' head. The HAVING clause keeps only that head's group, so at most one row
                ' returns, with the total in column 1.
                sbQuery.AppendLine("SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS ToAmount")
                sbQuery.AppendLine(" FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id")
                sbQuery.AppendLine(" /* AND  tblAccountTransactions.amount < 0*/ " & _
                                                "and tblAccountTransactions.shop_id = " & dr.Item(EnumGrid.ShopID))
                ' Both bounds are midnight at the start of their day. Transactions stamped later
                ' than midnight on the To date fall outside the range, while those at midnight on
                ' the From date fall inside.
                sbQuery.AppendLine(" AND tblAccountTransactions.transaction_date <= CONVERT (DATETIME, '" & _
                                                                    Format(dtpToDate.Value, strDateFormat) & " 00:00:00', 102) AND tblAccountTransactions.transaction_date >= CONVERT (DATETIME, '" & Format(dtpFromDate.Value, strDateFormat) & " 00:00:00', 102)")
                sbQuery.AppendLine(" GROUP BY tblDefAccountHeads.field_name")
                sbQuery.AppendLine(" HAVING tblDefAccountHeads.field_name = 'Head Office'")


                Application.DoEvents()
                Dim dbAccount As New DALReports
                drQuery = dbAccount.ReturnDataRow(sbQuery.ToString, Nothing)
                If drQuery IsNot Nothing Then
                    ' The total is shown as a positive figure, so a stored sum of -5000 appears as
                    ' 5000. Val parses the text form of the value.
                    dr.Item(EnumGrid.ReceiptAmount) = Math.Abs(Val(drQuery(1).ToString()))
                End If

                ' The receivable is computed up to the To date, counting from the last stored
                ' opening balance rather than from the From date. See GetReceivable.
                dr.Item(EnumGrid.ReceivableAmount) = GetReceivable(dr.Item(EnumGrid.ShopID), dtpToDate.Value.Date)

                'GETTING STOCKIN/STOCKIN INVENTORY

                Application.DoEvents()
                Application.DoEvents()
                sbQuery = New System.Text.StringBuilder

                ' Stock received is the sum of receive_quantity on transfers into this shop with
                ' receive_status 'Received'. Each quantity is priced at the product price row
                ' whose end_date is NULL. The product filter is used unchanged here because
                ' tblDefProductPrice is joined. The BETWEEN on date-only text makes the upper
                ' bound midnight at the start of the To day.
                sbQuery.AppendLine("SELECT tblStrs.receive_shop_id, SUM(isnull(tblStrItems.receive_quantity,0)) AS StockInQty, SUM(isnull(tblStrItems.receive_quantity * tblDefProductPrice.product_price,0))")
                sbQuery.AppendLine(" AS TotalAmount FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN")
                sbQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN")
                sbQuery.AppendLine(" tblDefProductPrice ON tblDefProductPrice.product_item_id = tblProductItem.product_item_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN")
                sbQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  ")
                sbQuery.AppendLine(" Where  " & ctrlProductSelection.WhereString)

                sbQuery.AppendLine(" AND  (tblStrs.receive_shop_id = " & dr.Item(EnumGrid.ShopID) & ") AND (tblStrs.receive_status = 'Received') AND (tblStrs.receive_date between  '" & Format(dtpFromDate.Value, strDateFormat) & "' and '" & _
                      Format(dtpToDate.Value, strDateFormat) & "' )  AND (tblDefProductPrice.end_date IS NULL) ")
                sbQuery.AppendLine(" GROUP BY tblStrs.receive_shop_id ORDER BY  tblStrs.receive_shop_id")
                Application.DoEvents()
                Application.DoEvents()
                Dim dbStockInInv As New DALReports
                drQuery = dbStockInInv.ReturnDataRow(sbQuery.ToString, Nothing)
                If drQuery IsNot Nothing Then
                    ' Column 1 is the received quantity and column 2 its amount. The dblSales
                    ' variables are reused as scratch holders by each section. Resetting them to 0
                    ' when no row returns keeps a previous section's or shop's figures from
                    ' carrying over.
                    dblSalesQty = Val(drQuery(1).ToString())
                    dblSalesAmount = Val(drQuery(2).ToString())
                Else
                    dblSalesQty = 0
                    dblSalesAmount = 0
                End If

                dr.Item(EnumGrid.ReceivedStockQty) = dblSalesQty
                dr.Item(EnumGrid.ReceivedStockAmount) = dblSalesAmount

                'GETTING STOCK CLOSING

                Application.DoEvents()
                ' GetStockClosing only builds the SQL text, which is run on the next lines. The To
                ' date is passed as both date arguments, so closing stock is measured as of the To
                ' date.
                Dim sCmd As String = GetStockClosing(dr.Item(EnumGrid.ShopID), dtpToDate.Value.Date, dtpToDate.Value.Date)
                Dim dbClosingstock As New DALReports
                drQuery = dbClosingstock.ReturnDataRow(sCmd, Nothing)
                If drQuery IsNot Nothing Then
                    ' Column 1 of the closing-stock query is the total quantity and column 2 the
                    ' amount, each item priced at its price as of the To date.
                    dblSalesQty = Val(drQuery(1).ToString())
                    dblSalesAmount = Val(drQuery(2).ToString())
                Else
                    dblSalesQty = 0
                    dblSalesAmount = 0
                End If
                dr.Item(EnumGrid.ClosingStockQty) = dblSalesQty
                ' The closing amount is scaled by the sales-sharing factor from GetDiscount. For
                ' example, 50,000 with a 20 percent share gives 50,000 * 0.8 = 40,000. A shop with
                ' no sharing row keeps the full amount, because the factor is then 1.
                dr.Item(EnumGrid.ClosingStockAmount) = (dblSalesAmount * GetDiscount(dr.Item(EnumGrid.ShopID)))
                dtResult.Rows.Add(dr)

            Next
            ' Unbinding before rebinding, followed by RetrieveStructure, makes the grid take its
            ' columns from the new table on each run.
            grdAllRecords.DataSource = Nothing
            If dtResult.Rows.Count > 0 Then
                Application.DoEvents()
                Application.DoEvents()
                grdAllRecords.DataSource = dtResult
                Application.DoEvents()

                Application.DoEvents()
                ' RetrieveStructure must come before ApplyGridSettings, which addresses the
                ' columns this call creates by index.
                grdAllRecords.RetrieveStructure()

                TabShopSalesReport.SelectTab(TabPgResult)
                Cursor = Cursors.Default
                Application.DoEvents()
                ApplyGridSettings()
                ' The title shows the range in dd/MMM/yyyy form, separate from the yyyy-MM-dd form
                ' used inside the SQL.
                UiCtrlGridBar1.txtGridTitle.Text = String.Format("Franchise Movement and Account Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), _
                                                           dtpToDate.Value.ToString("dd/MMM/yyyy"))
                EndProgressBar(Me)
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Balance owed to head office by a shop as of dtDate. It starts from the latest opening
    ''' balance stored before dtDate, or from 0 at the business start date when none exists. It then
    ''' adds net sales and head-office account transactions from that point, plus membership fee
    ''' postings. Example: opening balance 10,000, sales 4,000, head-office transactions totalling
    ''' -3,000 and membership fees of 500 give 11,500.
    ''' </summary>
    Private Function GetReceivable(ByVal ShopID As Integer, ByVal dtDate As Date) As Double
        Try
            Dim dr As DataRow
            Dim ClosingDate As Date = Date.MinValue
            Dim InitialBl As Double = 0
            Dim istr As String = String.Empty
            Dim jstr As String = String.Empty
            Dim arg_dateformat As String = "yyyy-MM-dd"

            Dim sbQuery As New System.Text.StringBuilder
            ' Shift_Type 2 finds the last opening balance by its Dated day. Other values take the
            ' row with the greatest transaction_time among rows whose Dated is before dtDate.
            ' Either way, only balances strictly before dtDate count.
            If Val(GetSystemConfigurationValue("Shift_Type")) = 2 Then

                sbQuery.AppendLine("SELECT Dated as LastClosingDate, Frenchise_Closing_PayableTo_HO as LastClosingValue")
                sbQuery.AppendLine(" FROM TblDefShopOpenBalance")
                sbQuery.AppendLine(" WHERE Dated = (SELECT MAX(dated) FROM TblDefShopOpenBalance WHERE Shop_id = " & ShopID & " AND")
                sbQuery.AppendLine(" DATED < CONVERT(DATETIME, '" & Format(dtDate, arg_dateformat) & " 00:00:00', 102))")
                sbQuery.AppendLine(" AND shop_id = " & ShopID)
            Else
                sbQuery.AppendLine("SELECT transaction_time as LastClosingDate, Frenchise_Closing_PayableTo_HO as LastClosingValue")
                sbQuery.AppendLine(" FROM TblDefShopOpenBalance")
                sbQuery.AppendLine(" WHERE transaction_time = (SELECT MAX(transaction_time) FROM TblDefShopOpenBalance WHERE Shop_id = " & ShopID & " AND")
                sbQuery.AppendLine(" DATED < CONVERT(DATETIME, '" & Format(dtDate, arg_dateformat) & "', 102))")
                sbQuery.AppendLine(" AND shop_id = " & ShopID)


            End If
            Dim dbpBTime As New DALReports
            dr = dbpBTime.ReturnDataRow(sbQuery.ToString, Nothing)
            ' ClosingDate becomes the start of every later window (sales, payments and membership
            ' fees), so both branches must set it. With no balance row it falls back to the
            ' BUSINESS_START_DATE setting with a zero starting balance.
            If dr IsNot Nothing Then
                ClosingDate = dr("LastClosingDate")
                InitialBl = Val(dr("LastClosingValue").ToString())
            Else
                ClosingDate = GetSystemConfigurationValue("BUSINESS_START_DATE")
                InitialBl = 0
            End If

            ' GETTING SALES
            Dim CumulativeSales As Double
            sbQuery = New System.Text.StringBuilder
            ' Uses the same net-amount formula as the sales column in ShowResult, with two
            ' differences. The sharing factors are those valid on ClosingDate, and the sharing
            ' subqueries are not filtered by shop; they rely on the join to tblSales.shop_id. The
            ' sales window runs from ClosingDate to dtpToDate, which ShowResult also passes in as
            ' dtDate.
            sbQuery.AppendLine(" SELECT  tblsales.shop_id ,  SUM(ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0)")
            sbQuery.AppendLine(" * isnull(SalesMarge.Discount,1) - (ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            sbQuery.AppendLine(" * isnull(PDistMarge.Discount,1) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            sbQuery.AppendLine(" * isnull(MemMarge.Discount,1) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) * isnull(MktMarge.Discount,1))) AS FanNetAmt ")
            sbQuery.AppendLine(" FROM         tblDefProducts INNER JOIN")
            sbQuery.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN")
            sbQuery.AppendLine(" tblSales INNER JOIN")
            sbQuery.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN")
            sbQuery.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON")
            sbQuery.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN")
            sbQuery.AppendLine(" tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN")
            sbQuery.AppendLine(" tblDefShops ON tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN")
            sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            sbQuery.AppendLine(" From tblDefShopCommissionSharing")

            sbQuery.AppendLine(" WHERE      (discount_id = 1)" & _
                                             "and (( '" & Format(ClosingDate, arg_dateformat) & "' >=start_date ) AND ('" & Format(ClosingDate, arg_dateformat) & "' <= end_date  OR end_date IS NULL))) " & _
                                                                "SalesMarge ON SalesMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")

            sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            sbQuery.AppendLine(" From tblDefShopCommissionSharing")
            sbQuery.AppendLine(" WHERE      (discount_id = 2)" & _
                                                        "and (('" & Format(ClosingDate, arg_dateformat) & "' >=start_date) AND ('" & Format(ClosingDate, arg_dateformat) & "' <= end_date OR end_date IS NULL))) " & _
                                                                "MemMarge ON MemMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            sbQuery.AppendLine(" From tblDefShopCommissionSharing")
            sbQuery.AppendLine(" WHERE      (discount_id = 3)" & _
                                                      "and (('" & Format(ClosingDate, arg_dateformat) & "' >=start_date) AND ('" & Format(ClosingDate, arg_dateformat) & "' <= end_date OR end_date IS NULL))) " & _
                                                                "PDistMarge ON PDistMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            sbQuery.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            sbQuery.AppendLine(" From tblDefShopCommissionSharing")
            sbQuery.AppendLine(" WHERE      (discount_id = 4) and (('" & Format(ClosingDate, arg_dateformat) & "' >=start_date) AND ('" & Format(ClosingDate, arg_dateformat) & "' <= end_date OR end_date IS NULL)) " & _
                                                       ") MktMarge ON MktMarge.shop_id = tblSales.shop_id ")

            sbQuery.AppendLine(" WHERE   tblsales.shop_id IN (" & ShopID & ")")

            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version").ToString.Trim, SymmetricEncryption.mconEncryptionKey) <> "1" Then
                sbQuery.AppendLine(" AND tblsales.shop_id IN(" & ShopID & ")")
            End If
            ' Unlike the ShowResult sales query, this one keeps the product filter whole, because
            ' tblDefProductPrice is joined here.
            sbQuery.AppendLine(" AND " & ctrlProductSelection.WhereString)
            sbQuery.AppendLine(" And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) <= '" & Format(dtpToDate.Value, arg_dateformat) & _
                                                 "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & Format(ClosingDate, arg_dateformat) & "'")

            sbQuery.AppendLine(" GROUP BY tblsales.shop_id   ")

            dbpBTime = New DALReports
            dr = dbpBTime.ReturnDataRow(sbQuery.ToString, Nothing)
            If dr IsNot Nothing Then
                ' CumulativeSales stays at its default of 0 when no sales row returns.
                CumulativeSales = dr.Item(1)
            End If

            ' GETTING PAYMENTS
            Dim dblReceivableAmount As Double
            sbQuery = New System.Text.StringBuilder

            ' Head-office account transactions for the shop from ClosingDate to dtDate, both
            ' bounds at midnight. Column 1 holds the total; it is parsed with Val and left at 0
            ' when no row returns.
            sbQuery.AppendLine("SELECT tblDefAccountHeads.field_name, SUM(tblAccountTransactions.amount) AS ToAmount")
            sbQuery.AppendLine(" FROM tblDefAccountHeads INNER JOIN tblAccountTransactions ON tblDefAccountHeads.account_id = tblAccountTransactions.account_id")
            sbQuery.AppendLine(" AND   tblAccountTransactions.shop_id = " & ShopID)
            sbQuery.AppendLine(" AND tblAccountTransactions.transaction_date <= CONVERT (DATETIME, '" & Format(dtDate, arg_dateformat) & " 00:00:00', 102) AND tblAccountTransactions.transaction_date >= CONVERT (DATETIME, '" & Format(ClosingDate, arg_dateformat) & " 00:00:00', 102)")
            sbQuery.AppendLine(" GROUP BY tblDefAccountHeads.field_name")
            sbQuery.AppendLine(" HAVING tblDefAccountHeads.field_name = 'Head Office'")

            Dim dbpBTimes As New DALReports
            dr = dbpBTimes.ReturnDataRow(sbQuery.ToString, Nothing)
            Dim PaymentReceived As Double = 0
            If dr IsNot Nothing Then
                PaymentReceived = Val(dr(1).ToString())
            End If

            ' PaymentReceived enters with the sign stored in tblAccountTransactions. The receipt
            ' column in ShowResult, by contrast, shows the absolute value.
            dblReceivableAmount = InitialBl + CumulativeSales + PaymentReceived

            'ADD MEMBERSHIP RECIEVABLES IN RECIEVABLE AMOUNT
            Dim memfee As Double
            ' Membership fees follow the same Shift_Type switch as the opening balance: GetMemFee
            ' for 2 and GetMemFeeNew otherwise. The upper bound is the day after dtDate, so the
            ' whole of dtDate falls inside the window.
            If Val(GetSystemConfigurationValue("Shift_Type")) = 2 Then
                memfee = GetMemFee(ClosingDate.Date, dtDate.AddDays(1).Date, ShopID)
            Else
                memfee = GetMemFeeNew(ClosingDate.Date, dtDate.AddDays(1).Date, ShopID)
            End If
            dblReceivableAmount = dblReceivableAmount + memfee
            Return dblReceivableAmount
        Catch ex As Exception

            Throw ex
        End Try

    End Function

    '' GETTING MEMBERSHIP FEE
    Private Function GetMemFee(ByVal TranDate1 As String, ByVal TranDate2 As String, ByVal ShopID As Integer) As Double
        ' Sums the amounts under the 'Membership Cash' and 'Credit Membership' account heads for
        ' one shop. Only rows with transaction_date strictly between midnight of TranDate1 and
        ' midnight of TranDate2 count. Both bounds are exclusive, so a posting at exactly midnight
        ' on TranDate1 is left out. The Date arguments from GetReceivable arrive as text, and the
        ' method returns 0 when no row comes back.
        Try


            Dim istr As String = String.Empty
            istr = "SELECT SUM(tblAccountTransactions.amount) AS MemFee FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id WHERE tblDefAccountHeads.field_name In('Membership Cash','Credit Membership') AND tblAccountTransactions.transaction_date > CONVERT (DATETIME, '" & TranDate1 & " 00:00:00', 102) AND tblAccountTransactions.transaction_date <  CONVERT (DATETIME, '" & TranDate2 & " 00:00:00', 102) AND tblAccountTransactions.Shop_ID = " & ShopID
            Dim db As New DALReports
            Dim dr As DataRow
            dr = db.ReturnDataRow(istr, Nothing)
            If dr IsNot Nothing Then
                ' SUM with no matching rows still returns one row holding NULL; Val reads its text
                ' form.
                Return Val(dr(0).ToString())

            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '' GETTING MEMBERSHIP FEE
    Private Function GetMemFeeNew(ByVal TranDate1 As String, ByVal TranDate2 As String, ByVal ShopID As Integer) As Double
        ' Computes the same membership total as GetMemFee, but filters on transaction_time and
        ' passes the date text without appending a time. GetReceivable uses it when Shift_Type is
        ' not 2.
        Try


            Dim istr As String = String.Empty
            istr = "SELECT SUM(tblAccountTransactions.amount) AS MemFee FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id WHERE tblDefAccountHeads.field_name In('Membership Cash','Credit Membership') AND tblAccountTransactions.transaction_time > CONVERT (DATETIME, '" & TranDate1 & "', 102) AND tblAccountTransactions.transaction_time <  CONVERT (DATETIME, '" & TranDate2 & "', 102) AND tblAccountTransactions.Shop_ID = " & ShopID
            Dim db As New DALReports
            Dim dr As DataRow
            dr = db.ReturnDataRow(istr, Nothing)
            If dr IsNot Nothing Then
                Return Val(dr(0).ToString())

            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds, without running it, a query that returns one row for the shop: Shop_id, total
    ''' closing quantity, and that quantity priced per item. Quantities start either from the last
    ''' closed physical inventory check before dtSD plus later movements, or from movements since
    ''' the business start date when no closed check exists. The per-item quantities are joined to
    ''' the prices chosen in sbPriceQuery, so only items with such a price row contribute.
    ''' </summary>
    Private Function GetStockClosing(ByVal strShopId As String, ByVal dtSD As Date, ByVal dtED As Date) As String
        Dim istr As String
        Dim sbQuery As New System.Text.StringBuilder
        Dim dr As DataRow
        Dim ClosingDate As Date
        Dim Product_price_change As Boolean = True
        Dim stock_price_change As Boolean = True
        Dim dateformat As String = "yyyy-MM-dd"
        Dim strQuery As String
        Dim RunningBusinessTime As String = String.Empty

        Dim sbPriceQuery As New System.Text.StringBuilder
        Dim stdt As Date = dtSD

        ' Price per product item as of dtSD: for each item, the highest product_price_id among
        ' rows starting on or before dtSD. The current-price clause is stripped from the product
        ' filter so older price rows remain eligible.
        sbPriceQuery.AppendLine(" SELECT     product_price, tblDefProductPrice.product_item_id")
        sbPriceQuery.AppendLine("    From dbo.tblDefProductPrice INNER JOIN    tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID INNER JOIN        tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id ")
        sbPriceQuery.AppendLine(" Where  " & ctrlProductSelection.WhereString.Replace("AND tblDefProductPrice.end_date Is Null", ""))
        sbPriceQuery.AppendLine(" and (product_price_id IN")
        sbPriceQuery.AppendLine("                      ((SELECT     MAX(product_price_id) AS Expr1")
        sbPriceQuery.AppendLine("                          From tblDefProductPrice")
        sbPriceQuery.AppendLine("                          WHERE     (start_date <= '" & Format(dtSD, dateformat) & "')")
        sbPriceQuery.AppendLine("                          GROUP BY product_item_id)))")

        ' Finds the most recent closed physical inventory check strictly before dtSD. MAX always
        ' returns a row, holding DBNull when no such check exists, and that DBNull selects the
        ' first branch below.
        sbQuery.AppendLine("Select max(Check_Date) as Check_Date from tblPhysicalInventoryChecks WHERE Shop_ID = " + strShopId + " AND Status = 'Close' AND (check_date < '" + Format(dtSD, dateformat) + "')")
        Dim dbpstock As New DALReports
        dr = dbpstock.ReturnDataRow(sbQuery.ToString, Nothing)
        If dr IsNot Nothing Then
            If dr(0) Is DBNull.Value Then
                sbQuery = New System.Text.StringBuilder
                sbQuery.AppendLine("SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'BUSINESS_START_DATE')")

                dbpstock = New DALReports
                dr = dbpstock.ReturnDataRow(sbQuery.ToString, Nothing)
                ' With no closed check, movements are counted from the BUSINESS_START_DATE setting
                ' and there is no physical base quantity.
                RunningBusinessTime = GetSystemConfigurationValue("BUSINESS_START_DATE")
                If RunningBusinessTime <> "0" Then
                    ClosingDate = RunningBusinessTime
                    sbQuery = New System.Text.StringBuilder
                    sbQuery.AppendLine("SELECT tblShopProductInventory.Product_Item_ID,  ")
                    ' Closing quantity per item is production + stock received - net stock
                    ' dispatched - sales + returns. Each term comes from a subquery limited to
                    ' this shop and to the window from ClosingDate to dtSD. For example,
                    ' production 0, received 40, dispatched 10, sold 25 and a returns value of 2
                    ' give 7.
                    sbQuery.AppendLine("  SUM(ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0)  - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock,")
                    sbQuery.AppendLine("              SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutAmt, 0))")
                    sbQuery.AppendLine("             - SUM(DISTINCT ISNULL(S.SalesAmt, 0)) ")
                    sbQuery.AppendLine("            AS OpeningAmt,")
                    sbQuery.AppendLine("              SUM(DISTINCT ISNULL(Production.ProductionbAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInbAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutbAmt, 0))")
                    sbQuery.AppendLine("             - SUM(DISTINCT ISNULL(S.SalesbAmt, 0)) ")
                    sbQuery.AppendLine("            AS OpeningbAmt")
                    sbQuery.AppendLine(" FROM tblShopProductInventory LEFT OUTER JOIN (SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn ,   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, ")
                    sbQuery.AppendLine("      SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt")
                    sbQuery.AppendLine(" FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & _
                                 Format(ClosingDate, dateformat) & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(stdt, dateformat) & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received') GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & strShopId & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN ")
                    ' Net stock dispatched per item takes the dispatched quantity and subtracts
                    ' quantities forwarded on chained transfers (ChildStrs, through tblStrChain)
                    ' and shop adjustments. Only transfers with status Dispatched, Inventory
                    ' Update or Inventory Adjusted count.
                    sbQuery.AppendLine(" (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) - ISNULL(SUM(dbo.tblStrItemAdjustment.str_Shop_Adj), 0) AS STockOut,")
                    sbQuery.AppendLine("                      (SUM(ISNULL(dbo.tblStrItems.dispatch_quantity, 0)) - SUM(ISNULL(ChildStrs.ChildStrQty, 0)) - SUM(ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0)))")
                    sbQuery.AppendLine("      * SUM(DISTINCT ISNULL(dbo.tblStrItems.product_price, 0)) AS StockOutAmt, (SUM(ISNULL(dbo.tblStrItems.dispatch_quantity, 0))")
                    sbQuery.AppendLine("      - SUM(ISNULL(ChildStrs.ChildStrQty, 0)) - SUM(ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0)))")
                    sbQuery.AppendLine("      * SUM(DISTINCT ISNULL(dbo.tblStrItems.cost_price, 0)) AS StockOutbAmt")
                    sbQuery.AppendLine(" FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN     dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND  dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id")
                    sbQuery.AppendLine(" WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID")
                    sbQuery.AppendLine(" WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & _
                               Format(ClosingDate, dateformat) & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(stdt, dateformat) & " 00:00:00' , 102)) GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & strShopId & ")) SO")

                    sbQuery.AppendLine(" ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID")
                    sbQuery.AppendLine(" LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.Product_Price), 0) AS AdjustmentAmt, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.cost_price), 0) AS AdjustmentbAmt")
                    sbQuery.AppendLine(" FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID ")
                    sbQuery.AppendLine(" WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & Format(ClosingDate, dateformat) & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(stdt, dateformat) & " 00:00:00', 102)) GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & strShopId & ")) S_Adjustment")

                    sbQuery.AppendLine(" ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND tblShopProductInventory.shop_id = S_Adjustment.ShopID")
                    sbQuery.AppendLine(" LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ,")
                    ' S counts only non-return lines (is_return_item = 0), while R takes the
                    ' return lines' quantity multiplied by -1. Sale dates are compared as
                    ' yyyy-MM-dd text, so the whole dtSD day is counted.
                    sbQuery.AppendLine(" tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt ,SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(ClosingDate, dateformat) & "'  AND '" & Format(stdt, dateformat) & "' ) AND (tblSalesLineItems.is_return_item = 0) GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID")
                    sbQuery.AppendLine(" HAVING (tblSales.shop_id = " + strShopId + ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN")
                    sbQuery.AppendLine(" '" & Format(ClosingDate, dateformat) & "'  AND '" & Format(stdt, dateformat) & "' ) AND (tblSalesLineItems.is_return_item <> 0) GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & strShopId & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production , SUM(transfer_quantity * price) AS ProductionAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt FROM")

                    sbQuery.AppendLine(" tblProductionInventory WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & Format(ClosingDate, dateformat) & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(stdt, dateformat) & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & strShopId & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID")
                    sbQuery.AppendLine(" WHERE tblShopProductInventory.shop_id = " + strShopId + " Group By tblShopProductInventory.Product_Item_ID")
                End If

            Else
                ' The movement window starts one day after the closed check's timestamp, and the
                ' check's physical quantities serve as the base.
                ClosingDate = CDate(dr(0)).AddDays(1)


                sbQuery = New System.Text.StringBuilder
                ' Closing quantity per item is the physical quantity from the check + production +
                ' received - dispatched - sales. For example, physical 30, received 10, dispatched
                ' 5 and sold 12 give 23.
                sbQuery.AppendLine("SELECT tblShopProductInventory.Product_Item_ID, SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0))")
                sbQuery.AppendLine("   + SUM(DISTINCT ISNULL(Production.Production, 0)) + SUM(DISTINCT ISNULL(SI.STockIn, 0)) - SUM( DISTINCT ISNULL(SO.STockOut, 0)) ")
                sbQuery.AppendLine("   - SUM(DISTINCT ISNULL(S.Sales, 0)) AS ClosingStock, ")
                sbQuery.AppendLine("               SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.Product_price, 0)) + SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutAmt, 0))")
                sbQuery.AppendLine("             - SUM(DISTINCT ISNULL(S.SalesAmt, 0))")
                sbQuery.AppendLine("            AS OpeningAmt")
                sbQuery.AppendLine(" FROM         tblShopProductInventory ")
                sbQuery.AppendLine(" LEFT OUTER JOIN                       tblPhysicalInventoryChecks ON tblShopProductInventory.shop_id = tblPhysicalInventoryChecks.shop_id LEFT OUTER JOIN")
                sbQuery.AppendLine("   tblPhysicalInventoryItems ON tblShopProductInventory.shop_id = tblPhysicalInventoryItems.shop_id AND")
                sbQuery.AppendLine("   tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND")
                sbQuery.AppendLine("   tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id AND")
                sbQuery.AppendLine("   tblShopProductInventory.product_item_id = tblPhysicalInventoryItems.product_item_id  ")
                sbQuery.AppendLine("                    LEFT OUTER JOIN ")


                sbQuery.AppendLine(" (SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn ,   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, ")
                sbQuery.AppendLine("      SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt")
                ' Formatting with HH:mm:ss keeps the check's time of day, so the receive window
                ' starts exactly one day after that timestamp.
                sbQuery.AppendLine(" FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & _
                             Format(ClosingDate, dateformat & " HH:mm:ss") & "' , 102) AND CONVERT (DATETIME , '" & Format(stdt, dateformat) & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received') GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & strShopId & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN ")


                ' Net dispatch is computed as in the first branch, but here each line's net
                ' quantity is multiplied by its own price before summing.
                sbQuery.AppendLine(" (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.dispatch_quantity), 0) - ISNULL(SUM(ChildStrs.ChildStrQty), 0) - ISNULL(SUM(dbo.tblStrItemAdjustment.str_Shop_Adj), 0) AS STockOut")
                sbQuery.AppendLine("                    ,  (SUM((ISNULL(dbo.tblStrItems.dispatch_quantity, 0) - ISNULL(ChildStrs.ChildStrQty, 0) - ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0))")
                sbQuery.AppendLine("      *  ISNULL(dbo.tblStrItems.product_price, 0))) AS StockOutAmt, (SUM((ISNULL(dbo.tblStrItems.dispatch_quantity, 0)")
                sbQuery.AppendLine("      - ISNULL(ChildStrs.ChildStrQty, 0) - ISNULL(dbo.tblStrItemAdjustment.str_Shop_Adj, 0))")
                sbQuery.AppendLine("      * ISNULL(dbo.tblStrItems.cost_price, 0))) AS StockOutbAmt")

                sbQuery.AppendLine(" FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN     dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND  dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID LEFT OUTER JOIN (SELECT tblStrChain.str_id AS ParentStrID, tblStrItems.Product_Item_ID, SUM(tblStrItems.dispatch_quantity) AS ChildStrQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id INNER JOIN tblStrChain ON tblStrs.str_id = tblStrChain.next_str_id")
                sbQuery.AppendLine(" WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') GROUP BY tblStrChain.str_id, tblStrItems.Product_Item_ID) ChildStrs ON tblStrItems.str_id = ChildStrs.ParentStrID AND tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID")


                sbQuery.AppendLine(" WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & _
                           ClosingDate.ToString("yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(stdt, dateformat) & " 00:00:00' , 102)) GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & strShopId & ")) SO")
                sbQuery.AppendLine(" ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID")
                sbQuery.AppendLine(" LEFT OUTER JOIN (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj), 0) AS Adjustment, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.Product_Price), 0) AS AdjustmentAmt, ISNULL(SUM(tblStrItemAdjustment.str_Shop_Adj * dbo.tblStrItems.cost_price), 0) AS AdjustmentbAmt")
                sbQuery.AppendLine(" FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID ")
                sbQuery.AppendLine(" WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & Format(ClosingDate, dateformat & " HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format(stdt, dateformat) & " 00:00:00', 102)) GROUP BY tblStrs.dispatch_shop_id, tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & strShopId & ")) S_Adjustment")

                sbQuery.AppendLine(" ON tblShopProductInventory.Product_Item_ID = S_Adjustment.Product_Item_ID AND tblShopProductInventory.shop_id = S_Adjustment.ShopID")
                sbQuery.AppendLine(" LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ,")
                sbQuery.AppendLine(" tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt ,SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(ClosingDate, dateformat) & "'  AND '" & Format(stdt, dateformat) & "' )  GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID")
                sbQuery.AppendLine(" HAVING (tblSales.shop_id = " + strShopId + ")) S ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN")
                sbQuery.AppendLine(" '" & Format(ClosingDate, dateformat) & "'  AND '" & Format(stdt, dateformat) & "' ) AND (tblSalesLineItems.is_return_item <> 0) GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & strShopId & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production , SUM(transfer_quantity * price) AS ProductionAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt FROM")

                sbQuery.AppendLine(" tblProductionInventory WHERE (transaction_date BETWEEN CONVERT (DATETIME , '" & Format(ClosingDate, dateformat & " HH:mm:ss") & "' , 102) AND CONVERT (DATETIME , '" & Format(stdt, dateformat) & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & strShopId & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID  ")


                ' ClosingDate.AddDays(-1) restores the timestamp of the check found above, so the
                ' equality matches that check. Only that closed check supplies physical
                ' quantities, and the result has one row per product item of the shop.
                sbQuery.AppendLine(" WHERE tblShopProductInventory.shop_id= " & strShopId & " AND (dbo.tblPhysicalInventoryChecks.check_date = '" & Format(ClosingDate.AddDays(-1), dateformat & " HH:mm:ss") & "') AND (dbo.tblPhysicalInventoryChecks.status = 'Close')    Group By tblShopProductInventory.Product_Item_ID ")

            End If
        End If
        ' Each item's ClosingStock is multiplied by its price from sbPriceQuery, and both are
        ' summed over all items. The INNER JOIN drops items that have no price row. ShowResult
        ' reads column 1 as the quantity and column 2 as the amount.
        strQuery = "select  " + strShopId + " as Shop_id, SUM(b.ClosingStock) as Opening,SUM(b.OpeningAmt) as OpeningAmt From ( select A.Product_Item_ID ,A.ClosingStock ,A.ClosingStock * PriceActicle.product_price As OpeningAmt From ( " + sbQuery.ToString + ") A INNER JOIN    ( " + sbPriceQuery.ToString + ") PriceActicle ON A.Product_Item_ID = PriceActicle.product_item_id )b  "
        istr = strQuery

        Return istr
    End Function

    ''' <summary>
    ''' Returns the sales-sharing multiplier for a shop. It uses the discount_id 1 row with the
    ''' latest start_date on or before the form's To date, turned into (100 - percentage) / 100. A
    ''' 20 percent share gives (100 - 20) / 100 = 0.8. With no row the result is 1, leaving amounts
    ''' unchanged. The To date is read straight from dtpToDate rather than passed in.
    ''' </summary>
    Private Function GetDiscount(ByVal arg_shop_Id As Int64) As Double

        Dim strQuery As String
        Try
            strQuery = "SELECT     discount_percentage FROM  tblDefShopCommissionSharing   WHERE     (shop_id = " & arg_shop_Id & ") AND (start_date =    (SELECT     MAX(start_date) " & _
                            " FROM     tblDefShopCommissionSharing    WHERE      (start_date <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "') AND (discount_id = 1) AND (shop_id = " & arg_shop_Id & "))) AND (discount_id = 1)"
            Dim myDb As New DALReports

            Dim dr As DataRow = myDb.ReturnDataRow(strQuery, Nothing)
            If dr IsNot Nothing Then
                Return (100 - Val(dr(0).ToString())) / 100
            End If
            Return 1
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub rptFranchiseMovementANDAccountReport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

#Region "Form Events"


    ''' <summary>
    ''' Order matters here. The security list loads first because ApplySecurity reads it. The
    ''' selection controls are configured before any report can run. The default range runs from one
    ''' month before the server clock to today's server date; the From value keeps the server's time
    ''' of day while the To value is at midnight. Errors are shown rather than rethrown.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Blank)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first, so switching back to this form from another
    ''' window applies the call again.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Button Click Events"
    ''' <summary>
    ''' Exit and every record-editing button close the form. ApplySecurity disables the editing
    ''' buttons, which leaves Exit as the enabled route to this handler.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
    End Sub
#End Region

#Region "Key Stroke Events"

    ''' <summary>
    ''' Positions of the result columns, in the order ShowResult adds them. The values 0 to 9 index
    ''' both the DataRow cells and the grid columns. The enum, the column creation order and the
    ''' numeric indexes in ApplyGridSettings must therefore change together.
    ''' </summary>
    Private Enum EnumGrid
        ShopID
        Shop
        SalesQty
        SalesAmount
        ReceiptAmount
        ReceivableAmount
        ReceivedStockQty
        ReceivedStockAmount
        ClosingStockQty
        ClosingStockAmount
    End Enum

    ''' <summary>
    ''' Ctrl+X closes the form, but only while the Exit button is enabled, so the shortcut follows
    ''' the same state as the button.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region


    Private Sub frmShopSalesReport_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' ShowResult rethrows after restoring the cursor and closing the progress bar. The message is
    ''' shown here so a failed query or validation error does not escape the event handler.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' When the template control reports no table, the date range resets to the same one-month
    ''' default the Load handler sets. Any other table leaves the dates unchanged.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable)
        If tbl Is Nothing Then
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
        End If
    End Sub
End Class
