' Builds a franchise sales report. The user picks one shop, the products, a date range, invoice
' and customer limits and the sales types, and ShowResult turns these into one SQL query, runs it
' through ShopSalesReportDAL and binds the rows to grdAllRecords. Each line item yields retail
' sales, discount and net figures, plus the same figures scaled by the shop's commission-sharing
' factors in force on the From date. cboSortOn's handler keeps the ORDER BY text in
' pvOrderByFields and the subtotal box in step, and ApplyGridSettings then formats, totals and
' groups the grid by column position after RetrieveStructure. The Load handler fills the security
' control list, the shop list and the sort state that the other methods read, and saved report
' templates refill the filter controls by control name.
Imports Utility.Utility

Public Class rptFranchiseSalesReport : Implements IGeneral
    Private mobjControlList As Specialized.NameValueCollection       'Maintains buttons and other controls dynamically from DB
    Private strQry As String = String.Empty
    ''' <summary>
    ''' ORDER BY field list. It is written only by cboSortOn_SelectedIndexChanged and read near the
    ''' end of ShowResult. It stays empty until that handler has run, and an empty value would leave
    ''' the query ending in a bare Order By.
    ''' </summary>
    Private pvOrderByFields As String = String.Empty

    ''' <summary>
    ''' Column positions in grdAllRecords once Product_Item_ID has been removed from the result.
    ''' They follow the SELECT list in order, so Category is 0 and NetSales1 is 14. Sales, Discount
    ''' and NetSales are the retail figures, and the names ending in 1 are the figures excluding the
    ''' franchise margin. Reordering the SELECT columns means reordering this enum to match.
    ''' </summary>
    Private Enum EnumGridDetail
        Category
        ProdGroup
        SaleDate
        InvoiceNo
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Sales
        Discount
        NetSales
        Sales1
        Discount1
        NetSales1
    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Only the shop list is configured here, and Condition is ignored. The product selection
    ''' control is configured separately in the Load handler.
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
    ''' Must run after grdAllRecords.RetrieveStructure, because it addresses columns by
    ''' EnumGridDetail position and addresses attribute columns by name. Errors are shown to the
    ''' user rather than thrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim mdlCol As Janus.Windows.GridEX.GridEXColumn
        Try
            ' Clears any format left on every column before the numeric columns get their own.
            For Each mdlCol In grdAllRecords.RootTable.Columns
                mdlCol.FormatString = String.Empty
            Next

            ' Two header lines make room for the captions that the query splits with
            ' Environment.NewLine.
            grdAllRecords.RootTable.HeaderLines = 2


            ' Each numeric column is summed in the total row and shown with grouping separators
            ' and the configured number of decimals. For example, gintQtyRound = 3 gives
            ' ###,###,##0.000, and 0 gives a pattern with no decimal point.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            ' Money columns use gintAmountRound the same way for both the cell and its total; for
            ' example, 2 gives ###,###,##0.00.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))


            Dim grdG1 As Janus.Windows.GridEX.GridEXGroup
            Dim grdG2 As Janus.Windows.GridEX.GridEXGroup


            ' Subtotals by sort key apply only while chkSubTotal is ticked. Sort choice 1 groups
            ' on Category and choice 2 on Prod. Group, each with group totals shown.
            If cboSortOn.SelectedIndex = 1 And chkSubTotal.Checked Then
                grdG1 = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Category))
                grdAllRecords.RootTable.Groups.Add(grdG1)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
            ElseIf cboSortOn.SelectedIndex = 2 And chkSubTotal.Checked Then
                grdG2 = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.ProdGroup))
                grdAllRecords.RootTable.Groups.Add(grdG2)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
            End If

            ' A non-empty attribute list replaces any grouping set above. The grid is regrouped on
            ' each listed attribute column, nested in list order.
            If Len(gstrSelectedAttribute) > 0 Then

                grdAllRecords.RootTable.Groups.Clear()

                Dim aryTempAttributeSource As String()

                Dim k As Integer
                Dim grdG4 As Janus.Windows.GridEX.GridEXGroup


                ' The list is comma separated, so "A,B" makes A the outer group and B the inner
                ' one. Each name is looked up as a grid column key.
                aryTempAttributeSource = gstrSelectedAttribute.Split(","c)

                For k = 0 To aryTempAttributeSource.Length - 1
                    grdG4 = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(aryTempAttributeSource(k).ToString))
                    ' GroupPrefix is blanked so that group rows show only the value. The grouped
                    ' column is hidden because its value already heads each group.
                    grdG4.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grdG4)
                    grdAllRecords.RootTable.Columns(aryTempAttributeSource(k).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            ElseIf Not chkSubTotal.Checked OrElse (cboSortOn.SelectedIndex <> 1 AndAlso cboSortOn.SelectedIndex <> 2) Then
                grdAllRecords.RootTable.Groups.Clear()
            End If
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Product_Detail must hold a value that Convert.ToBoolean accepts; otherwise the exception
    ''' goes to the caller. A missing or empty isEnableSplitInvoice is read as 0, which converts to
    ''' False, so the mixed-payment box is enabled only when the setting converts to True.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail"))
            If Convert.ToBoolean(IIf(IsNothing(GetSystemConfigurationValue("isEnableSplitInvoice")) Or GetSystemConfigurationValue("isEnableSplitInvoice") = "", 0, GetSystemConfigurationValue("isEnableSplitInvoice"))) = True Then
                chkCashCard.Enabled = True
            Else
                chkCashCard.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' New and Browse disable the four record-navigation buttons and Edit enables them; any other
    ''' mode leaves them as they are. Within this form it is called only with Browse.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.Utility.EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.Utility.EnumDataMode.Browse Then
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
    ''' Mode is not consulted. Every data-editing button is disabled and navigation is put in Browse
    ''' state. Export and print keep their state only when the form's security list names them,
    ''' which needs mobjControlList to be loaded first, as the Load handler does.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(Utility.Utility.EnumDataMode.Browse)

            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: products, then shop, then at least one sales type. The first
    ''' failure shows its message, focuses the offending control and returns False. A True result
    ''' lets ShowResult build its query. Mode and Condition are ignored.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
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
            If chkCash.Checked = False AndAlso chkCreditCard.Checked = False AndAlso chkCustCredit.Checked = False AndAlso chkCashCard.Checked = False Then
                ShowValidationMessage(GetMessageString("gMsgSalesTypeValidation"))
                chkCash.Focus()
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


    ''' <summary>
    ''' Validates the filters and, if asked, collects product attributes. It then builds and runs
    ''' the query, merges in attribute columns, binds the grid and formats it. Exceptions are
    ''' rethrown to btnGenerateReport_Click after the progress bar and cursor have been reset.
    ''' </summary>
    Private Sub ShowResult()
        Dim dtab As DataTable
        Dim pvShowOrderbyFields As String
        Dim sql As System.Text.StringBuilder
        Dim frm As frmAttributeSelection


        Try

            sql = New System.Text.StringBuilder
            If IsValidate() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            chkProductDetail.Enabled = True

            ' With the product-group box ticked, the attribute dialog is shown modally first, and
            ' whatever gstrSelectedAttribute holds after it closes drives the attribute merge and
            ' grouping. When the box is unticked, the list is cleared so that a previous run's
            ' attributes do not carry over.
            If chkProductGroup.Checked = True Then

                frm = New frmAttributeSelection
                frm.ShowInTaskbar = False
                ApplyStyleSheet(frm, Me.Name, "Form")
                frm.ShowDialog()
                frm.Dispose()

            Else

                gstrSelectedAttribute = ""

            End If

            ' Each later outcome (rows, no rows or an exception) ends this progress bar.
            ' Validation failure exits earlier, before it is shown.
            ShowProgressBar("", Me)
            Application.DoEvents()

            ' Despite its name, this holds a date format. It is used to write the From date into
            ' the commission subqueries as yyyy-MM-dd text.
            pvShowOrderbyFields = "yyyy-MM-dd"

            Application.DoEvents()
            ' Product_Item_ID is selected only as the key for MergeProductAttribute. It is removed
            ' before binding, so the remaining columns line up with EnumGridDetail.
            sql.AppendLine(" SELECT  tblProductItem.Product_Item_ID ,   ISNULL(tblDefCategory.field_name, 'None') AS Category, ISNULL(tblDefProductGroups.field_name, 'None') AS [Prod. Group], tblSales.sale_date as [Date],")
            sql.AppendLine(" tblSales.sale_id as [Inv. #], tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],")
            sql.AppendLine(" tblDefProducts.item_name AS [Product Name], tblDefSizes.field_name AS [Size], tblDefCombinitions.field_name AS [Colors],")
            sql.AppendLine(" ISNULL(tblSalesLineItems.qty, 0) AS Quantity, ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) AS [Retail " & Environment.NewLine & "Sales],")
            ' Retail discount is the per-unit product and member discounts times quantity, plus
            ' the marketing discount, minus the adjustment; null amounts count as 0. Example: qty
            ' 2, unit price 100, product discount 5, member 3, marketing 4 and adjustment 1 give
            ' sales 200, discount 10 + 6 + 4 - 1 = 19 and net 181.
            sql.AppendLine(" ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0)")
            Application.DoEvents()
            sql.AppendLine(" * ISNULL(tblSalesLineItems.qty, 0) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) - ISNULL(tblSalesLineItems.product_adj_Discount, 0)")
            sql.AppendLine(" AS [Retail" & Environment.NewLine & "Discount] , ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) - (ISNULL(tblSalesLineItems.product_discount_amount, 0)")
            sql.AppendLine(" * ISNULL(tblSalesLineItems.qty, 0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            sql.AppendLine(" + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) - ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Retail" & Environment.NewLine & " Net Sales],")
            ' The Excluding Franchise Margin columns scale each part by its own factor. Sales use
            ' SalesMarge, product discount uses PDistMarge, member discount uses MemMarge and
            ' marketing discount uses MktMarge. The adjustment discount appears only in the retail
            ' figures. A shop with no matching commission row gets factor 0 through isnull, so
            ' these three columns come out as 0.
            sql.AppendLine(" ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) * isnull(SalesMarge.Discount,0) AS [Excluding Franchise Margin" & Environment.NewLine & " Sales], ISNULL(tblSalesLineItems.product_discount_amount,")
            sql.AppendLine(" 0) * ISNULL(tblSalesLineItems.qty, 0) * isnull(PDistMarge.Discount,0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            sql.AppendLine(" * isnull(MemMarge.Discount,0) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) * isnull(MktMarge.Discount,0) AS [Excluding Franchise Margin" & Environment.NewLine & "Discount],")
            Application.DoEvents()
            sql.AppendLine(" ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) * isnull(SalesMarge.Discount,0) - (ISNULL(tblSalesLineItems.product_discount_amount, 0)")
            sql.AppendLine(" * ISNULL(tblSalesLineItems.qty, 0) * isnull(PDistMarge.Discount,0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            sql.AppendLine(" * isnull(MemMarge.Discount,0) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) * isnull(MktMarge.Discount,0)) AS [Excluding Franchise Margin" & Environment.NewLine & "Net Sales]")
            ' Sizes and colour combinations are inner joins, so items lacking either drop out.
            ' Product group and category are outer joins, shown as None when absent.
            sql.AppendLine(" FROM         tblDefProducts INNER JOIN")
            sql.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN")
            sql.AppendLine(" tblSales INNER JOIN")
            Application.DoEvents()
            sql.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN")
            sql.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON")
            sql.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN")
            sql.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN")
            sql.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id LEFT OUTER JOIN")
            sql.AppendLine(" tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN")
            sql.AppendLine(" tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN")
            Application.DoEvents()
            ' Each derived table turns the shop's commission percentage p for one discount_id into
            ' the factor (100 - p) / 100. It takes the row whose start_date to end_date span holds
            ' the From date, and a null end_date counts as still open. IDs 1 to 4 feed SalesMarge,
            ' MemMarge, PDistMarge and MktMarge in that order.
            sql.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            sql.AppendLine(" From tblDefShopCommissionSharing")
            ' lstShopInfo allows one selection (set in the Load handler), so SelectedValue is that
            ' shop's id. Only the From date picks the rate, so a range that crosses a change of
            ' rates uses the rate in force on its first day.
            sql.AppendLine(" WHERE    (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and    (discount_id = 1)and  (('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' <= end_date OR  end_date IS NULL))) SalesMarge ON SalesMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            sql.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            Application.DoEvents()
            sql.AppendLine(" From tblDefShopCommissionSharing")
            sql.AppendLine(" WHERE      (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and   (discount_id = 2)and  (('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' <= end_date OR  end_date IS NULL))) MemMarge ON MemMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            sql.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            Application.DoEvents()
            sql.AppendLine(" From tblDefShopCommissionSharing")
            sql.AppendLine(" WHERE     (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and  (discount_id = 3)and  (('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' <= end_date OR  end_date IS NULL))) PDistMarge ON PDistMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            sql.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            sql.AppendLine(" From tblDefShopCommissionSharing")
            sql.AppendLine(" WHERE     (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and   (discount_id = 4) and  (('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, pvShowOrderbyFields) & "' <= end_date OR  end_date IS NULL)) ) MktMarge ON MktMarge.shop_id = tblSales.shop_id")
            ' The 1=1 lets every later condition be appended with a leading AND.
            sql.AppendLine(" Where 1=1")

            ' The SelectedIDs shop filter is added only when the decrypted Version setting is not
            ' "1". Otherwise rows are not limited to the shop, because the commission joins are
            ' outer joins and filter nothing.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version").ToString().Trim(), "f") <> "1" Then
                sql.AppendLine(" AND tblsales.shop_id IN(" & lstShopInfo.SelectedIDs & ")")
            End If
            Application.DoEvents()
            ' Sales keeps non-negative quantities and Return keeps negative ones. The third option
            ' adds no condition, so both appear.
            If optSales.Checked = True Then
                sql.AppendLine(" AND tblsaleslineitems.qty >= 0")
            ElseIf optReturn.Checked = True Then
                sql.AppendLine(" AND tblsaleslineitems.qty < 0")
            End If

            ' The product control's filter is reused without its current-price condition, because
            ' this query does not join tblDefProductPrice. Replace matches that text exactly,
            ' including case.
            sql.AppendLine(" AND " & Replace(ctrlProductSelection.WhereString, "AND tblDefProductPrice.end_date Is Null", ""))
            Application.DoEvents()

            ' Invoice bounds compare sale_id as quoted text. Either bound alone or both can be
            ' set, each bound is inclusive, and single quotes in the input are doubled.
            If txtInvoiceFrom.Text.Trim <> "" And txtInvoiceTo.Text.Trim = "" Then
                If sql.Length = 0 Then
                    sql.AppendLine("tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim().Replace("'", "''") & "'")
                Else
                    sql.AppendLine(" And tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim().Replace("'", "''") & "'")
                End If
            ElseIf txtInvoiceFrom.Text.Trim = "" And txtInvoiceTo.Text.Trim <> "" Then
                If sql.Length = 0 Then
                    sql.AppendLine("tblsales.sale_id <='" & txtInvoiceTo.Text.Trim().Replace("'", "''") & "'")
                Else
                    sql.AppendLine(" And tblsales.sale_id <='" & txtInvoiceTo.Text.Trim().Replace("'", "''") & "'")
                End If
                Application.DoEvents()
            ElseIf txtInvoiceFrom.Text.Trim <> "" And txtInvoiceTo.Text.Trim <> "" Then
                If sql.Length = 0 Then
                    sql.AppendLine("tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim().Replace("'", "''") & "'")
                Else
                    sql.AppendLine(" And tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim().Replace("'", "''") & "'")
                End If
                If sql.Length = 0 Then
                    sql.AppendLine("tblsales.sale_id <='" & txtInvoiceTo.Text.Trim().Replace("'", "''") & "'")
                Else
                    sql.AppendLine(" And tblsales.sale_id <='" & txtInvoiceTo.Text.Trim().Replace("'", "''") & "'")
                End If
            End If
            Application.DoEvents()

            ' The customer filter applies whenever the code box is not empty, and it uses the
            ' control's resolved CustomerID rather than the typed code.
            If txtCustomerCode.txtCustomerCode.Text <> String.Empty Then
                If sql.Length = 0 Then
                    sql.AppendLine("tblsales.member_ID =" & txtCustomerCode.CustomerID & "")
                Else
                    sql.AppendLine(" And tblsales.member_ID =" & txtCustomerCode.CustomerID & "")
                End If
            End If
            Application.DoEvents()

            ' Each combination of the four sales-type boxes maps to conditions on credit_card_id,
            ' isCreditSale and isMixSale, and a NULL flag counts as 0. With all four ticked no
            ' branch matches and no condition is added. None ticked is refused by IsValidate; this
            ' first branch would return only mixed sales.
            If chkCash.Checked = False And chkCreditCard.Checked = False And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                sql.AppendLine(" and (tblSales.isMixSale =1)  ")
            ElseIf chkCash.Checked = False And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                sql.AppendLine(" and (tblSales.credit_card_id is Null) And (isCreditSale = 1) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)")
            ElseIf chkCash.Checked = False And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = True Then
                sql.AppendLine(" and  ((isCreditSale =1 ) Or (tblSales.isMixSale  =1))")
            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                sql.AppendLine(" and (tblSales.credit_card_id is Not Null) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)")
            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = True Then
                sql.AppendLine(" and ((tblSales.credit_card_id is Not Null)Or (tblSales.isMixSale  =1) )")
            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                sql.AppendLine(" and( (tblSales.credit_card_id is Not Null)Or (isCreditSale = 1)) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)  ")
            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = True And chkCashCard.Checked = True Then
                sql.AppendLine(" and ((tblSales.credit_card_id is Not Null)Or (isCreditSale = 1)Or (tblSales.isMixSale  =1)) ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                ' Cash alone means no card, not a credit sale and not mixed, with a null
                ' isCreditSale or isMixSale read as 0.
                sql.AppendLine(" and ((tblSales.credit_card_id is Null) AND ((isCreditSale =0 )OR (isCreditSale Is Null )) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null))  ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = False And chkCashCard.Checked = True Then
                sql.AppendLine(" and ((tblSales.credit_card_id is Null) AND ((isCreditSale =0 )OR (isCreditSale Is Null )) or (tblSales.isMixSale  =1))  ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                sql.AppendLine(" and (tblSales.credit_card_id is Null)  and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)  ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = True Then
                sql.AppendLine(" and (tblSales.credit_card_id is Null or tblsales.ismixsale = 1) ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                sql.AppendLine(" and  (tblSales.isMixSale  =0 or tblSales.isMixSale is null) and ((isCreditSale =0 )OR (isCreditSale Is Null ))  ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = True Then
                ' Cash, card and mixed ticked together exclude only customer-credit sales.
                sql.AppendLine(" and ((isCreditSale =0 )OR (isCreditSale Is Null )) ")
            ElseIf chkCash.Checked = True And chkCreditCard.Checked = True And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                sql.AppendLine(" and (tblSales.isMixSale  =0 or tblSales.isMixSale is null ) ")
            End If


            ' Only the date part of sale_date is compared, as yyyy-MM-dd text from style 120. Both
            ' ends are therefore whole days, so a sale late on the To day still matches.
            sql.AppendLine(" And  LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "'")
            ' Sort 0 orders by invoice, then date. Sorts 1 and 2 put category or product group
            ' first, so the grouped subtotals follow the row order.
            sql.AppendLine(" Order By " & pvOrderByFields)

            Application.DoEvents()

            ' This re-runs the sort handler, which sets chkSubTotal to checked; the user's choice
            ' is restored before ApplyGridSettings reads it. The ORDER BY above was taken from
            ' pvOrderByFields as it stood before this call.
            Dim blnSubTotal As Boolean = chkSubTotal.Checked
            cboSortOn_SelectedIndexChanged(Nothing, Nothing)
            chkSubTotal.Checked = blnSubTotal
            Application.DoEvents()


            Application.DoEvents()
            dtab = New DAL.ShopSalesReportDAL().GetRecords(sql.ToString)

            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                ' Attribute columns are joined on Product_Item_ID, which is why that column is
                ' removed only after this step.
                dtab = MergeProductAttribute(dtab, "Product_Item_ID", gstrSelectedAttribute)

            End If

            dtab.Columns.Remove("Product_Item_ID")

            ' The grid is unbound before rebinding. RetrieveStructure then rebuilds its columns
            ' from the new table, so the formatting below has to be reapplied on every run.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()

            Application.DoEvents()
            grdAllRecords.DataSource = dtab

            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.RetrieveStructure()


            If dtab IsNot Nothing Then
                ' Formatting, the detail-column toggle and the title run only when rows come back.
                ' An empty result only shows a message and leaves the current tab selected.
                If dtab.Rows.Count > 0 Then

                    TabShopSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    ApplyGridSettings()
                    Application.DoEvents()
                    ' Passing chkProductDetail as sender lets the DirectCast inside succeed, so
                    ' the product columns match the box.
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    Application.DoEvents()
                    ' cboGroup's handler is attached here rather than declared with Handles, so
                    ' changing the group choice has no effect until a report has returned rows.
                    AddHandler cboGroup.SelectedIndexChanged, AddressOf cboGroup_SelectedIndexChanged
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Franchise Sales Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' The security list is fetched before ApplySecurity reads it. The sort index is set before any
    ''' report can run. The date range defaults to the 30 days before the server's current time, up
    ''' to the server's date.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()

            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddDays(-30)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date

            ' Single selection makes lstShopInfo.ListItem.SelectedValue one shop id, which the
            ' commission subqueries embed.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            cboSortOn.SelectedIndex = 0
            cboGroup.SelectedIndex = 0
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.Utility.EnumDataMode.Browse)
            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The data buttons and Exit share this handler, and all of them close the form. Among them,
    ''' only Exit is not disabled by ApplySecurity.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click, btnExit.Click, btnNew.Click, btnUpdate.Click, btnCancel.Click, btnSave.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnPrevious.Click, btnNext.Click
    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form, but only while btnExit is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Errors thrown by ShowResult, including validation-time exceptions, end up here and are shown
    ''' as a message.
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
    ''' Shows or hides Product Name, Size and Colour by position. It exits while the grid has no
    ''' root table, as before any report has been bound.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            If grdAllRecords.RootTable Is Nothing Then
                Exit Sub
            End If

            ' Only chkProductDetail is handled; any other sender name falls through the Select
            ' Case unchanged.
            Dim chk As CheckBox = DirectCast(sender, CheckBox)
            Select Case chk.Name
                Case chkProductDetail.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = chk.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chk.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chk.Checked

            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the ORDER BY fields and the subtotal box in step with the sort choice. Every handled
    ''' branch ticks chkSubTotal. Sorting by invoice also locks it, while category and product group
    ''' leave it editable. Other indexes change nothing.
    ''' </summary>
    Private Sub cboSortOn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSortOn.SelectedIndexChanged
        Try

            If cboSortOn.SelectedIndex = 0 Then
                pvOrderByFields = " tblSales.sale_id, tblSales.sale_date"

                chkSubTotal.Enabled = False
                chkSubTotal.Checked = True
            ElseIf cboSortOn.SelectedIndex = 1 Then
                pvOrderByFields = "ISNULL(tblDefCategory.field_name, 'None'), tblSales.sale_id, tblSales.sale_date"
                chkSubTotal.Enabled = True
                chkSubTotal.Checked = True
            ElseIf cboSortOn.SelectedIndex = 2 Then

                pvOrderByFields = " ISNULL(tblDefProductGroups.field_name, 'None') ,tblSales.sale_id, tblSales.sale_date"
                chkSubTotal.Enabled = True
                chkSubTotal.Checked = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces whatever grouping ApplyGridSettings set. Choice 1 groups on Category and choice 2
    ''' on Prod. Group, each collapsed with group totals. Any other choice leaves the grid flat.
    ''' </summary>
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            grdAllRecords.RootTable.Groups.Clear()
            If cboGroup.SelectedIndex = 1 Then
                Dim grdG As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Category))
                grdAllRecords.RootTable.Groups.Add(grdG)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
                grdG.Collapse()
            ElseIf cboGroup.SelectedIndex = 2 Then
                Dim grdG As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.ProdGroup))
                grdAllRecords.RootTable.Groups.Add(grdG)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
                grdG.Collapse()
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "User - Function"

    ''' <summary>
    ''' Template 0 restores the defaults. Any other template refills the filters from tbl, whose
    ''' rows are found by control name through the table's primary key and carry the saved value in
    ''' Key_Values.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Dates reset to the last 30 days by server time, and Product_Detail follows the
            ' configuration. The sales-type boxes and the shop and product selections are left as
            ' they are.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                txtInvoiceFrom.Text = String.Empty
                txtInvoiceTo.Text = String.Empty
                cboGroup.SelectedIndex = 0
                cboSortOn.SelectedIndex = 0
                txtCustomerCode.txtCustomerCode.Text = String.Empty
                optSalesReturn.Checked = True
                chkSubTotal.Checked = False
                chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")), True, False)
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddDays(-30)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Else
                ' A control name missing from tbl makes Find return Nothing and the indexer throw.
                ' The remaining controls then keep their values and the error is shown. Dates are
                ' not read from a template and keep their current values.
                txtInvoiceFrom.Text = tbl.Rows.Find(txtInvoiceFrom.Name)("Key_Values")
                txtInvoiceTo.Text = tbl.Rows.Find(txtInvoiceTo.Name)("Key_Values")
                txtCustomerCode.txtCustomerCode.Text = tbl.Rows.Find(txtCustomerCode.Name)("Key_Values")
                chkCash.Checked = tbl.Rows.Find(chkCash.Name)("Key_Values")
                chkCreditCard.Checked = tbl.Rows.Find(chkCreditCard.Name)("Key_Values")
                chkCustCredit.Checked = tbl.Rows.Find(chkCustCredit.Name)("Key_Values")
                chkCashCard.Checked = tbl.Rows.Find(chkCashCard.Name)("Key_Values")
                ' Setting cboSortOn.Text can fire the sort handler, which ticks chkSubTotal. The
                ' saved subtotal value is applied after it, so the template's value wins.
                cboSortOn.Text = tbl.Rows.Find(cboSortOn.Name)("Key_Values")
                cboGroup.Text = tbl.Rows.Find(cboGroup.Name)("Key_Values")
                chkSubTotal.Checked = tbl.Rows.Find(chkSubTotal.Name)("Key_Values")
                optSalesReturn.Checked = tbl.Rows.Find(optSalesReturn.Name)("Key_Values")
                optSales.Checked = tbl.Rows.Find(optSales.Name)("Key_Values")
                optReturn.Checked = tbl.Rows.Find(optReturn.Name)("Key_Values")
                chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region
End Class
