Imports System.Data.SqlClient
Imports Utility.Utility
Imports DAL
''' <summary>
''' Franchise sales report form that implements IGeneral for a report only, so the editing members
''' are empty or only disable controls. Clicking Generate Report runs ShowResult, which validates
''' the filters and builds one SQL statement over sales line items. It reads the rows through the
''' data layer, optionally merges product attributes, binds them to grdAllRecords and formats the
''' grid through ApplyGridSettings.
''' </summary>
Public Class rptFranchiseSalesReport_Special
    Implements IGeneral

    ''' <summary>
    ''' Filled in the Load handler from GetFormSecurityControls before ApplySecurity runs.
    ''' ApplySecurity only tests whether the keys "btnExport" and "btnPrint" are present, so it must
    ''' be loaded first or that lookup fails.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Zero-based grid column positions, used as indexes into grdAllRecords.RootTable.Columns. They
    ''' match the outer query's select list after ShowResult removes Product_Item_ID: Category is 0
    ''' and Shop Share is 13. Reordering the query's columns without updating this enum makes
    ''' ApplyGridSettings format the wrong columns.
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
        HoShare
        ShopShare
    End Enum

#Region "Interface Functions"
    Private strQry As String = String.Empty
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Only configures the shop list control. It is called from the Load handler, whose catch shows
    ''' any error raised here.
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
    ''' Reapplies formatting after every RetrieveStructure. Format strings on all columns are
    ''' cleared first. Quantity and the five amount columns then get Sum totals, and their decimals
    ''' come from gintQtyRound and gintAmountRound. Grouping is decided last, from cboSortOn,
    ''' chkSubTotal and gstrSelectedAttribute.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            For Each objCol As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                objCol.FormatString = String.Empty
            Next
            grdAllRecords.RootTable.HeaderLines = 2

            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' A rounding of 0 gives "###,###,##0", with no decimals. A rounding of 2 appends two
            ' zeros, "###,###,##0.00", so 1234.5 shows as 1,234.50. The same pattern is used for
            ' the row cells and for the total row.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.HoShare).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.HoShare).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.HoShare).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.ShopShare).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.ShopShare).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.ShopShare).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            ' Sort index 1 (Category) or 2 (Prod. Group), with subtotals ticked, adds a group on
            ' that column so each group shows its own sums.
            If cboSortOn.SelectedIndex = 1 AndAlso chkSubTotal.Checked Then
                Dim grpCategory As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Category))
                grdAllRecords.RootTable.Groups.Add(grpCategory)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.VisibleGroups
            ElseIf cboSortOn.SelectedIndex = 2 AndAlso chkSubTotal.Checked Then
                Dim grpProdGroup As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.ProdGroup))
                grdAllRecords.RootTable.Groups.Add(grpProdGroup)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.VisibleGroups
            End If

            ' ShowResult empties gstrSelectedAttribute when chkProductGroup is unchecked.
            ' Otherwise it keeps whatever value it holds after the attribute dialog closes. When
            ' it is non-empty, it replaces any subtotal grouping made above.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim Result() As String = gstrSelectedAttribute.Split(","c)
                For mintCounter As Integer = 0 To Result.Length - 1
                    ' Each comma-separated entry is looked up as a grid column name, so it must
                    ' match a column of the bound table. Grouped columns are hidden and carry no
                    ' group prefix, so only the value shows in the group header.
                    Dim grpGroup As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(Result(mintCounter).ToString))
                    grpGroup.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grpGroup)
                    grdAllRecords.RootTable.Columns(Result(mintCounter).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            ElseIf Not ((cboSortOn.SelectedIndex = 1 OrElse cboSortOn.SelectedIndex = 2) AndAlso chkSubTotal.Checked) Then
                grdAllRecords.RootTable.Groups.Clear()
            End If
            ' Captions are resolved by form name and grid name, after RetrieveStructure has
            ' replaced the column headers with the query's aliases.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reads two system configuration values. Product_Detail sets the default of chkProductDetail.
    ''' isEnableSplitInvoice decides whether chkCashCard can be used; a missing or empty value is
    ''' treated as 0, i.e. False, which leaves chkCashCard disabled.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail"))
            If Convert.ToBoolean(IIf(IsNothing(GetSystemConfigurationValue("isEnableSplitInvoice")) Or GetSystemConfigurationValue("isEnableSplitInvoice") = "", 0, GetSystemConfigurationValue("isEnableSplitInvoice"))) Then
                chkCashCard.Enabled = True
            Else
                chkCashCard.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Edit and NoRecord both disable the four navigation buttons, and Browsing enables them. Any
    ''' other mode leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If (mode = EnumDataMode.Edit) Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf (mode = EnumDataMode.Browsing) Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf (mode = EnumDataMode.NoRecord) Then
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
    ''' Disables all editing buttons and navigation whatever Mode is passed, because the form has
    ''' nothing to edit. Export and print stay enabled only when the security list holds an entry
    ''' for them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.NoRecord)
            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks three things in order: at least one line item, a shop, and one payment-type checkbox.
    ''' The first failure shows its message, moves focus to the offending control and returns False,
    ''' so later checks do not run.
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
#End Region

    ''' <summary>
    ''' ORDER BY list for the outer query. cboSortOn_SelectedIndexChanged writes it, and ShowResult
    ''' calls that handler right before building the query, so it follows the current sort index 0,
    ''' 1 or 2.
    ''' </summary>
    Dim pvOrderByFields As String = String.Empty
    ''' <summary>
    ''' Builds the report in two layers. The inner SELECT computes per-line retail figures and
    ''' applies all the filters. The outer SELECT wraps it as a derived table, adds HO Share and
    ''' Shop Share, and applies ORDER BY. The resulting table is bound to the grid, and
    ''' ApplyGridSettings runs only when rows came back.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim stringBuilder As New Text.StringBuilder

            ' Validation runs before the wait cursor and progress bar appear, so a rejected
            ' request leaves the UI unchanged.
            If Not IsValidate() Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            chkProductDetail.Enabled = True

            ' The attribute dialog is modal, so the query is only built after it closes. It is
            ' disposed right after ShowDialog returns.
            If chkProductGroup.Checked Then

                Dim objAttSelection As New frmAttributeSelection
                objAttSelection.ShowInTaskbar = False
                ApplyStyleSheet(objAttSelection, Me.Name, "Form")
                objAttSelection.ShowDialog()
                objAttSelection.Dispose()

            Else
                gstrSelectedAttribute = ""
            End If

            ' The progress bar is shown and Application.DoEvents is called repeatedly so the
            ' window can repaint while the long statement is assembled on the UI thread.
            ShowProgressBar("", Me)
            Application.DoEvents()

            Dim strDateFormat As String = "yyyy-MM-dd"
            Application.DoEvents()

            ' Product_Item_ID is selected only as a key for MergeProductAttribute and is removed
            ' before binding. Missing category or product group rows show as 'None' through the
            ' LEFT OUTER JOINs and ISNULL.
            stringBuilder.AppendLine(" SELECT  tblProductItem.Product_Item_ID ,   ISNULL(tblDefCategory.field_name, 'None') AS Category, ISNULL(tblDefProductGroups.field_name, 'None') AS [Prod. Group], tblSales.sale_date as [Date],")
            stringBuilder.AppendLine(" tblSales.sale_id as [Inv. #], tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],")
            stringBuilder.AppendLine(
             " tblDefProducts.item_name AS [Product Name], tblDefSizes.field_name AS [Size], tblDefCombinitions.field_name AS [Colors],")
            stringBuilder.AppendLine(
             " ISNULL(tblSalesLineItems.qty, 0) AS Quantity, ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) AS [Retail Sales],")
            ' Retail Discount = product discount × qty + member discount × qty + marketing
            ' discount − adjustment discount, with nulls read as 0. Example: price 100, qty 2,
            ' product discount 5, member discount 3, marketing 4, adjustment 1 gives Retail Sales
            ' 200, Retail Discount 10 + 6 + 4 − 1 = 19, and Retail Net Sales 181.
            stringBuilder.AppendLine(
                " ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0)")
            Application.DoEvents()
            stringBuilder.AppendLine(
                " * ISNULL(tblSalesLineItems.qty, 0) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) - ISNULL(tblSalesLineItems.product_adj_Discount, 0)")
            stringBuilder.AppendLine(" AS [Retail Discount] , ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) - (ISNULL(tblSalesLineItems.product_discount_amount, 0)")
            stringBuilder.AppendLine(" * ISNULL(tblSalesLineItems.qty, 0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            stringBuilder.AppendLine(" + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) - ISNULL(tblSalesLineItems.product_adj_Discount, 0)) AS [Retail Net Sales],")
            ' Each retail part is scaled by its own sharing factor. SalesMarge scales sales,
            ' PDistMarge the product discount, MemMarge the member discount and MktMarge the
            ' marketing discount; the adjustment discount is left out of these columns. When a
            ' shop has no matching sharing row, ISNULL turns the factor into 0 and the part
            ' contributes nothing.
            stringBuilder.AppendLine(" ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) * isnull(SalesMarge.Discount,0) AS [Excluding Franchise Margin Sales], ISNULL(tblSalesLineItems.product_discount_amount,")
            stringBuilder.AppendLine(" 0) * ISNULL(tblSalesLineItems.qty, 0) * isnull(PDistMarge.Discount,0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            stringBuilder.AppendLine(" * isnull(MemMarge.Discount,0) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) * isnull(MktMarge.Discount,0) AS [Excluding Franchise Margin Discount],")
            Application.DoEvents()
            stringBuilder.AppendLine(" ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0) * isnull(SalesMarge.Discount,0) - (ISNULL(tblSalesLineItems.product_discount_amount, 0)")
            stringBuilder.AppendLine(" * ISNULL(tblSalesLineItems.qty, 0) * isnull(PDistMarge.Discount,0) + ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)")
            stringBuilder.AppendLine(" * isnull(MemMarge.Discount,0) + ISNULL(tblSalesLineItems.product_mkt_Discount, 0) * isnull(MktMarge.Discount,0)) AS [Excluding Franchise Margin Net Sales]")
            ' The inner joins require a product, its line item, a sale, a product item, a size and
            ' a colour combination; a sales line missing any of them is dropped. Sales and their
            ' line items are matched on both sale_id and shop_id.
            stringBuilder.AppendLine(" FROM         tblDefProducts INNER JOIN")
            stringBuilder.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN")
            stringBuilder.AppendLine(" tblSales INNER JOIN")
            Application.DoEvents()
            stringBuilder.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN")
            stringBuilder.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON")
            stringBuilder.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN")
            stringBuilder.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN")
            stringBuilder.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id LEFT OUTER JOIN")
            stringBuilder.AppendLine(" tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id LEFT OUTER JOIN")
            stringBuilder.AppendLine(" tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN")
            Application.DoEvents()
            ' Each of the four subqueries picks the selected shop's sharing row for one
            ' discount_id and turns the percentage into (100 − percentage) / 100. Validity is
            ' tested against the From date only: start_date on or before it, and end_date on or
            ' after it or null. The ratio in force on the first day therefore applies to the whole
            ' range.
            stringBuilder.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            stringBuilder.AppendLine(" From tblDefShopCommissionSharing")
            ' SelectedValue works as a single shop id because the Load handler sets the shop list
            ' to single selection.
            stringBuilder.AppendLine(" WHERE    (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and    (discount_id = 1)and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL))) SalesMarge ON SalesMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            stringBuilder.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            Application.DoEvents()
            stringBuilder.AppendLine(" From tblDefShopCommissionSharing")
            stringBuilder.AppendLine(" WHERE      (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and   (discount_id = 2)and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL))) MemMarge ON MemMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            stringBuilder.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            Application.DoEvents()
            stringBuilder.AppendLine(" From tblDefShopCommissionSharing")
            stringBuilder.AppendLine(" WHERE     (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and  (discount_id = 3)and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL))) PDistMarge ON PDistMarge.shop_id = tblSales.shop_id LEFT OUTER JOIN")
            stringBuilder.AppendLine(" (SELECT     (100- discount_percentage) / 100 AS Discount, shop_id")
            stringBuilder.AppendLine(" From tblDefShopCommissionSharing")
            stringBuilder.AppendLine(" WHERE     (shop_id = " & lstShopInfo.ListItem.SelectedValue & ")   and   (discount_id = 4) and  (('" & Format(dtpFromDate.Value, strDateFormat) & "' >= start_date) AND ('" & Format(dtpFromDate.Value, strDateFormat) & "' <= end_date OR  end_date IS NULL)) ) MktMarge ON MktMarge.shop_id = tblSales.shop_id")
            ' "1=1" lets every optional filter below begin with AND, whichever of them are added.
            stringBuilder.AppendLine(" Where 1=1")
            ' The shop filter is added only when the decrypted Version configuration value is
            ' anything other than "1". Otherwise sales of all shops pass this step.
            If (SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version").ToString.Trim, SymmetricEncryption.mconEncryptionKey) <> "1") Then
                stringBuilder.AppendLine(" AND tblsales.shop_id IN(" & lstShopInfo.SelectedIDs & ")")
            End If

            Application.DoEvents()
            ' Sales keeps lines with quantity zero or more, and Return keeps negative quantities.
            ' With the third option (optSalesReturn) no quantity filter is added, so both kinds
            ' appear.
            If optSales.Checked = True Then
                stringBuilder.AppendLine(" AND tblsaleslineitems.qty >= 0")

            ElseIf optReturn.Checked = True Then
                stringBuilder.AppendLine(" AND tblsaleslineitems.qty < 0")

            End If
            ' The product selection control's WHERE text is reused, minus its tblDefProductPrice
            ' end_date clause, because that table is not joined here. The Replace matches that
            ' exact text only.
            stringBuilder.AppendLine(" AND " & Replace(ctrlProductSelection.WhereString, "AND tblDefProductPrice.end_date Is Null", ""))

            Application.DoEvents()

            ''Invoice Number

            If txtInvoiceFrom.Text.Trim <> "" And txtInvoiceTo.Text.Trim = "" Then
                If stringBuilder.Length = 0 Then
                    stringBuilder.AppendLine("tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim.Replace("'", "''") & "'")
                Else
                    stringBuilder.AppendLine(" And tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim.Replace("'", "''") & "'")
                End If

            ElseIf txtInvoiceFrom.Text.Trim = "" And txtInvoiceTo.Text.Trim <> "" Then
                If stringBuilder.Length = 0 Then
                    stringBuilder.AppendLine("tblsales.sale_id <='" & txtInvoiceTo.Text.Trim.Replace("'", "''") & "'")
                Else
                    stringBuilder.AppendLine(" And tblsales.sale_id <='" & txtInvoiceTo.Text.Trim.Replace("'", "''") & "'")
                End If
                Application.DoEvents()
            ElseIf txtInvoiceFrom.Text.Trim <> "" And txtInvoiceTo.Text.Trim <> "" Then
                If stringBuilder.Length = 0 Then
                    stringBuilder.AppendLine("tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim.Replace("'", "''") & "'")
                Else
                    stringBuilder.AppendLine(" And tblsales.sale_id >='" & txtInvoiceFrom.Text.Trim.Replace("'", "''") & "'")
                End If
                If stringBuilder.Length = 0 Then
                    stringBuilder.AppendLine("tblsales.sale_id <='" & txtInvoiceTo.Text.Trim.Replace("'", "''") & "'")
                Else
                    stringBuilder.AppendLine(" And tblsales.sale_id <='" & txtInvoiceTo.Text.Trim.Replace("'", "''") & "'")
                End If
            End If
            Application.DoEvents()


            ''Member ID

            If txtCustomerCode.txtCustomerCode.Text <> String.Empty Then
                If stringBuilder.Length = 0 Then
                    stringBuilder.AppendLine("tblsales.member_ID =" & txtCustomerCode.CustomerID & "")
                Else
                    stringBuilder.AppendLine(" And tblsales.member_ID =" & txtCustomerCode.CustomerID & "")
                End If
            End If
            Application.DoEvents()


            ' Each combination of the four payment checkboxes maps to one condition. Cash means no
            ' credit card, not a credit sale and not mixed; Credit Card means credit_card_id is
            ' set; Customer Credit means isCreditSale = 1; the cash/card box means isMixSale = 1.
            ' A null isMixSale counts as 0. With all four ticked no condition is added, so every
            ' payment type is included.
            If chkCash.Checked = False And chkCreditCard.Checked = False And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and (tblSales.isMixSale =1)  ")

            ElseIf chkCash.Checked = False And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and (tblSales.credit_card_id is Null) And (isCreditSale = 1) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)")

            ElseIf chkCash.Checked = False And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = True Then
                stringBuilder.AppendLine(" and  ((isCreditSale =1 ) Or (tblSales.isMixSale  =1))")

            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and (tblSales.credit_card_id is Not Null) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)")

            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = True Then
                stringBuilder.AppendLine(" and ((tblSales.credit_card_id is Not Null)Or (tblSales.isMixSale  =1) )")

            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and( (tblSales.credit_card_id is Not Null)Or (isCreditSale = 1)) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)  ")

            ElseIf chkCash.Checked = False And chkCreditCard.Checked = True And chkCustCredit.Checked = True And chkCashCard.Checked = True Then
                stringBuilder.AppendLine(" and ((tblSales.credit_card_id is Not Null)Or (isCreditSale = 1)Or (tblSales.isMixSale  =1)) ")


            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and ((tblSales.credit_card_id is Null) AND ((isCreditSale =0 )OR (isCreditSale Is Null )) and (tblSales.isMixSale  =0 or tblSales.isMixSale is null))  ")

            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = False And chkCashCard.Checked = True Then
                stringBuilder.AppendLine(" and ((tblSales.credit_card_id is Null) AND ((isCreditSale =0 )OR (isCreditSale Is Null )) or (tblSales.isMixSale  =1))  ")

            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and (tblSales.credit_card_id is Null)  and (tblSales.isMixSale  =0 or tblSales.isMixSale is null)  ")

            ElseIf chkCash.Checked = True And chkCreditCard.Checked = False And chkCustCredit.Checked = True And chkCashCard.Checked = True Then
                stringBuilder.AppendLine(" and (tblSales.credit_card_id is Null or tblsales.ismixsale = 1) ")

            ElseIf chkCash.Checked = True And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = False Then
                ' Example: Cash and Credit Card ticked, the others not, keep sales that are
                ' neither mixed nor credit sales, with or without a card.
                stringBuilder.AppendLine(" and  (tblSales.isMixSale  =0 or tblSales.isMixSale is null) and ((isCreditSale =0 )OR (isCreditSale Is Null ))  ")

            ElseIf chkCash.Checked = True And chkCreditCard.Checked = True And chkCustCredit.Checked = False And chkCashCard.Checked = True Then
                stringBuilder.AppendLine(" and ((isCreditSale =0 )OR (isCreditSale Is Null )) ")

            ElseIf chkCash.Checked = True And chkCreditCard.Checked = True And chkCustCredit.Checked = True And chkCashCard.Checked = False Then
                stringBuilder.AppendLine(" and (tblSales.isMixSale  =0 or tblSales.isMixSale is null ) ")
            End If

            ' Both dates are compared as yyyy-MM-dd text of sale_date (style 120), so the time of
            ' day is ignored and both ends are inclusive. A sale late on the To day still matches.
            stringBuilder.AppendLine(" And  LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "'")
            Application.DoEvents()
            ' The sort handler sets chkSubTotal to checked; the user's choice is restored before
            ' ApplyGridSettings reads it.
            Dim blnSubTotal As Boolean = chkSubTotal.Checked
            ' The call also refreshes pvOrderByFields from the current cboSortOn index before the
            ' outer query uses it.
            cboSortOn_SelectedIndexChanged(Nothing, Nothing)
            chkSubTotal.Checked = blnSubTotal
            Application.DoEvents()

            Application.DoEvents()

            Dim strdet As String
            strdet = stringBuilder.ToString()
            ' When a line's Retail Discount is non-zero, the new HO and franchise percentages
            ' apply; otherwise the old ones do. Val reads the leading number, or 0 for empty text,
            ' and the invariant culture keeps a '.' decimal point in the SQL whatever the locale.
            ' Dividing by 100.0 forces a decimal result. Example: net 181 with discount 19 and new
            ' HO 60 gives HO Share 108.6 and Shop Share 72.4 at 40.
            strdet = "Select Product_Item_ID, Category, [Prod. Group], [Date], [Inv. #], [Product Code], [Product Name], [Size], [Colors], Quantity, [Retail Sales], [Retail Discount], [Retail Net Sales], Case When ([Retail Discount] <> 0) THEN [Retail Net Sales] * (" & Val(txtNewHO_Share.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " / 100.0) ELSE [Retail Net Sales] * (" & Val(txtOldHO_Share.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " / 100.0)  END as [HO Share], Case When ([Retail Discount] <> 0) THEN [Retail Net Sales] * (" & Val(txtNewFranchise_Share.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " / 100.0) ELSE [Retail Net Sales] * (" & Val(txtOldFranchise_Share.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " / 100.0) END as [Shop Share] From ( " & strdet & " ) tabel Order By " & pvOrderByFields & " "

            Dim dtbRecordsTable As DataTable
            ' The whole statement, with its ORDER BY, goes to the data layer as one text query.
            dtbRecordsTable = (New DAL.ShopSalesReportDAL).GetRecords(strdet)
            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                ' Attribute columns are merged by Product_Item_ID, so that key has to stay in the
                ' table until this step.
                dtbRecordsTable = MergeProductAttribute(dtbRecordsTable, "Product_Item_ID", gstrSelectedAttribute)
            End If
            ' Removing the key makes Category the first column, which the zero-based
            ' EnumGridDetail indexes and the Product Detail handler rely on.
            dtbRecordsTable.Columns.Remove("Product_Item_ID")


            ' The grid is unbound first, then RetrieveStructure rebuilds its columns from the new
            ' table. That discards the previous run's formats, which ApplyGridSettings then
            ' reapplies.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbRecordsTable
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.RetrieveStructure()

            ' Only a non-empty result switches to the result tab and formats the grid. An empty
            ' result stays bound and shows the "no records" message instead.
            If Not dtbRecordsTable Is Nothing Then
                If dtbRecordsTable.Rows.Count > 0 Then
                    TabShopSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    ApplyGridSettings()
                    Application.DoEvents()
                    ' The handler is called directly with chkProductDetail as sender so its
                    ' DirectCast succeeds. It applies the checkbox state to the freshly built
                    ' columns.
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    Application.DoEvents()
                    ' cboGroup is wired here and not in the designer, so changing the group
                    ' selection only regroups the grid after a result with rows has been shown.
                    AddHandler cboGroup.SelectedIndexChanged, AddressOf cboGroup_SelectedIndexChanged

                    ' The grid title shows the requested range in dd/MMM/yyyy form, independent of
                    ' the yyyy-MM-dd text used in the query.
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Franchise Sales Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default

                End If
            End If
        Catch ex As Exception
            ' On failure the progress bar and cursor are restored before rethrowing, and
            ' btnGenerateReport_Click shows the message.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the security list is loaded before ApplySecurity, and the shop list is set to
    ''' single selection before any report runs. Setting cboSortOn to index 0 fires its handler,
    ''' which fills pvOrderByFields and locks subtotals on.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(Me.Name)

            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ' Dates come from the server clock, giving a default range of the last 30 days up to
            ' today.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().AddDays(-30)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            ' Single selection keeps SelectedIDs and SelectedValue to one shop id. Both the
            ' sharing subqueries and loadSharingRatios put that value straight into SQL as one
            ' number.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            cboSortOn.SelectedIndex = 0
            cboGroup.SelectedIndex = 0
            SetConfigurationBaseSetting()

            ApplySecurity(EnumDataMode.NoRecord)
            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the old HO and franchise shares from the selected shop's 'Gross Sales Margin' sharing
    ''' row: HO = 100 − percentage, shop = percentage. Example: 30 gives 70 and 30. When there is no
    ''' selection or no row, the text boxes keep their previous values.
    ''' </summary>
    Private Sub loadSharingRatios()
        If lstShopInfo.SelectedIDs <> "" Then
            Dim strQry As String
            Dim objDr As DataRow
            Dim objDALReports As DALReports
            strQry = " Select 100 - Discount_Percentage as HoShare, Discount_Percentage as ShopShare " _
                         & " From tblDefShopCommissionSharing, cboTableCollection " _
                         & " Where  cboTableCollection.CboID = tblDefShopCommissionSharing.Discount_ID" _
                         & " AND cboTableCollection.CboTableName = 'cboDiscountSharing'" _
                         & " AND  Engl_US = 'Gross Sales Margin' " _
                         & " AND Shop_ID = " & lstShopInfo.SelectedIDs
            objDALReports = New DALReports
            objDr = objDALReports.ReturnDataRow(strQry, Nothing)
            If Not objDr Is Nothing Then
                txtOldHO_Share.Text = objDr("HoShare")
                txtOldFranchise_Share.Text = objDr("ShopShare")
            End If
        End If
    End Sub
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The form edits nothing, so every editing button shares the Exit handler and simply closes
    ''' the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnExit.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnNew.Click
        Me.Close()
    End Sub


    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click


    End Sub


    ''' <summary>
    ''' Ctrl+X closes the form, but only while btnExit is enabled. KeyPreview, set in the Load
    ''' handler, lets the form see the key before the focused control does.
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


    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    ''' <summary>
    ''' Any exception from ShowResult ends here and is shown as a message, so the form stays open.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the shop reloads the old sharing ratios that ShowResult uses for lines without
    ''' discount.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            loadSharingRatios()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the Product Name, Size and Colors columns (positions 5 to 7). Before any
    ''' result is bound, RootTable is Nothing and the handler exits, which covers the checkbox being
    ''' set during Load.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            If grdAllRecords.RootTable Is Nothing Then Exit Sub
            Dim chkCurrent As CheckBox = DirectCast(sender, CheckBox)
            Select Case chkCurrent.Name
                Case chkProductDetail.Name
                    grdAllRecords.RootTable.Columns(5).Visible = chkCurrent.Checked
                    grdAllRecords.RootTable.Columns(6).Visible = chkCurrent.Checked
                    grdAllRecords.RootTable.Columns(7).Visible = chkCurrent.Checked
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 sorts by invoice and date and forces subtotals on and locked. Indexes 1 and 2 put
    ''' Category or Prod. Group first and leave subtotals editable but ticked. Any other index
    ''' leaves pvOrderByFields as it was.
    ''' </summary>
    Private Sub cboSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSortOn.SelectedIndexChanged
        Try


            If cboSortOn.SelectedIndex = 0 Then
                pvOrderByFields = " [Inv. #], [Date]"
                chkSubTotal.Enabled = False
                chkSubTotal.Checked = True
            ElseIf cboSortOn.SelectedIndex = 1 Then
                pvOrderByFields = " Category, [Inv. #], [Date]"
                chkSubTotal.Enabled = True
                chkSubTotal.Checked = True
            ElseIf cboSortOn.SelectedIndex = 2 Then
                pvOrderByFields = " [Prod. Group], [Inv. #], [Date]"
                chkSubTotal.Enabled = True
                chkSubTotal.Checked = True
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces any grouping with a Category (1) or Prod. Group (2) group, with totals on visible
    ''' groups. Collapse is called after the group is added, so only group rows with their totals
    ''' show at first. Index 0 leaves the grid ungrouped.
    ''' </summary>
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            grdAllRecords.RootTable.Groups.Clear()
            If cboGroup.SelectedIndex = 1 Then
                Dim grpCategory As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Category))
                grdAllRecords.RootTable.Groups.Add(grpCategory)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.VisibleGroups
                grpCategory.Collapse()
            ElseIf cboGroup.SelectedIndex = 2 Then
                Dim grpProgGroup As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.ProdGroup))
                grdAllRecords.RootTable.Groups.Add(grpProgGroup)
                grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.VisibleGroups
                grpProgGroup.Collapse()
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template 0 resets the filters to their defaults. Any other template restores each control
    ''' from tbl by its control name, which Rows.Find needs as the primary key. A missing row makes
    ''' Find return Nothing, so the catch shows an error and the remaining controls are not loaded.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                txtInvoiceFrom.Text = String.Empty
                txtInvoiceTo.Text = String.Empty
                cboGroup.SelectedIndex = 0
                cboSortOn.SelectedIndex = 0
                txtCustomerCode.txtCustomerCode.Text = String.Empty
                optSalesReturn.Checked = True
                chkSubTotal.Checked = False
                chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")) = True, True, False)
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().AddDays(-30)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            Else
                txtInvoiceFrom.Text = tbl.Rows.Find(txtInvoiceFrom.Name)("Key_Values")
                txtInvoiceTo.Text = tbl.Rows.Find(txtInvoiceTo.Name)("Key_Values")
                txtCustomerCode.txtCustomerCode.Text = tbl.Rows.Find(txtCustomerCode.Name)("Key_Values")
                chkCash.Checked = tbl.Rows.Find(chkCash.Name)("Key_Values")
                chkCreditCard.Checked = tbl.Rows.Find(chkCreditCard.Name)("Key_Values")
                chkCustCredit.Checked = tbl.Rows.Find(chkCustCredit.Name)("Key_Values")
                chkCashCard.Checked = tbl.Rows.Find(chkCashCard.Name)("Key_Values")
                cboSortOn.Text = tbl.Rows.Find(cboSortOn.Name)("Key_Values")
                cboGroup.Text = tbl.Rows.Find(cboGroup.Name)("Key_Values")
                ' chkSubTotal is restored after cboSortOn.Text, because setting the sort fires a
                ' handler that forces subtotals on.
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

    ''' <summary>
    ''' Accepts only the digits 0–9 (codes 48–57) and backspace (8), so typed HO shares are whole
    ''' numbers.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewHO_Share.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then

        Else

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the new franchise share at 100 minus the new HO share. Example: HO 60 gives 40, and
    ''' empty text gives 100.
    ''' </summary>
    Private Sub txtNewHO_Share_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewHO_Share.TextChanged
        txtNewFranchise_Share.Text = Val(100 - CInt(Val(txtNewHO_Share.Text)))
    End Sub
End Class
