' Handles the detail grid and buttons of a customer order and alteration screen, and turns the
' grid into a sale record. Products enter the grid through the product code control, which prices
' each line with the shop's SKU discount. Cell edits and deletions then keep each line total
' current and call GetTotal for the form totals. The bound DataTable of grdDetailEntry is the
' shared state: the grid events edit it, ListOfDeletedIDs collects the detail IDs of removed rows,
' and MarkSale reads it. MarkSale builds a SaleAndReturn model from the rows and the advance
' amount, adds one balancing line on the configured order or alteration SKU, and saves it through
' SaleAndReturnDAL.
#Region "Imports"

Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility.ModUtlGlobalFunctions
Imports Utility.clsGeneralMessage
Imports Utility.ModuleMessageIDs
Imports Utility.ModUTLAccessRights
Imports DAL
Imports Model
Imports C1.Win.C1TrueDBGrid
Imports SMSUtility.SmsUtility
#End Region

Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form
    Implements IGeneral
#Region "Variables"
    '''*******************************************************************
#End Region

#Region "Controls"
#End Region

#Region "Grid Events"


    ''' <summary>
    ''' Recomputes a line after its Qty or UnitPrice cell changes. A Qty edit first fetches the SKU
    ''' discount again for the new quantity. Both edits then set blank cells to zero and set
    ''' TotalPrice to (price - unit discount) * qty. For example, price 100, unit discount 10 and
    ''' qty 3 give 270.
    ''' </summary>
    Private Sub grdDetailEntry_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDetailEntry.CellUpdated
        Dim intDiscountID As Integer
        Try
            ' The discount is fetched again only when both the Customer_Alteration_SKUID and
            ' Customer_Order_SKUID settings exist and are not "0". With either setting missing or
            ' zero, the unit discount stays as it was.
            If e.Column.Index = enumGridDtlEntry.Qty AndAlso Not (GetSystemConfigurationValue("Customer_Alteration_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Alteration_SKUID") = "0" Or (GetSystemConfigurationValue("Customer_Order_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Order_SKUID") = "0")) Then
                ' Rows with no item ID have no SKU to price a discount for, so they keep their
                ' current unit discount.
                If Not IsDBNull(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Item_ID).Value) Then
                    ' The discount ID returned here is discarded, so Sale_Disc_ID keeps the
                    ' value set when the row was added.
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Unit_Disc).Value = SaleAndReturnDAL.GetSKUDiscountValue(gObjUserInfo.ShopInfo.ShopID, CInt(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Item_ID).Value), dtpOrderDate.Value, CDbl(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value), CDbl(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Qty).Value), intDiscountID, False)
                    'Here we dont need to put discount id
                End If
            End If
            If e.Column.Index = enumGridDtlEntry.Qty Or e.Column.Index = enumGridDtlEntry.UnitPrice Then
                ' UnitPrice, Qty and Sale_Unit_Disc are turned from DBNull into 0 before the CDbl
                ' calls below, so an emptied cell gives a total of zero instead of a conversion
                ' error.
                If Convert.IsDBNull(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value) Then
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value = 0
                End If

                If Convert.IsDBNull(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Qty).Value) Then
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Qty).Value = 0
                End If

                If Convert.IsDBNull(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Unit_Disc).Value) Then
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Unit_Disc).Value = 0
                End If

                If Convert.IsDBNull(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value) Or grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value Is Nothing Then
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value = 0
                End If
                Dim Uprice As Double
                Dim Uqty As Double
                Uprice = CDbl(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Value)
                Uqty = CDbl(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Qty).Value)
                Dim oUnitDiscValue As Double = CDbl(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Unit_Disc).Value)
                ' Only a Sale_Item_ID cell whose value is Nothing takes the text branch. A DBNull
                ' value is still an object, so it takes the formula branch.
                If grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Sale_Item_ID).Value IsNot Nothing Then
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.TotalPrice).Value = ((Uprice - oUnitDiscValue) * Uqty)
                Else
                    ' Multiplies the displayed texts with their commas removed, with no discount.
                    ' For example, "1,200" and "2" give 2400.
                    grdDetailEntry.GetRow().Cells(enumGridDtlEntry.TotalPrice).Value = Val(Val(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.UnitPrice).Text.Replace(",", "")) * Val(grdDetailEntry.GetRow().Cells(enumGridDtlEntry.Qty).Text.Replace(",", "")))
                End If
                grdDetailEntry.Refresh()
                ' GetTotal runs after the line total is written, so the form totals include the
                ' new value.
                GetTotal()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the button column that removes a row. Deleting is switched on only for this one call
    ''' and switched off again, so this button is the only way the user removes rows. Delete raises
    ''' DeletingRecords, which records the row's ID, and then RecordsDeleted, which recomputes the
    ''' totals.
    ''' </summary>
    Private Sub grdDetailEntry_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDetailEntry.ColumnButtonClick
        Try
            grdDetailEntry.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            grdDetailEntry.Delete()
            Dim objDataTable As DataTable = CType(grdDetailEntry.DataSource, DataTable)
            ' AcceptChanges removes the deleted row from the bound table instead of leaving it
            ' marked Deleted. Later loops over Rows, such as the duplicate check and MarkSale,
            ' therefore never meet it.
            objDataTable.AcceptChanges()
            grdDetailEntry.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDetailEntry_DeletingRecords(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdDetailEntry.DeletingRecords
        Try
            ' Adds the ID of the row being deleted, with a leading comma. Starting from an empty
            ' string, deleting IDs 5 and 9 gives ",5,9". A row with no stored ID adds only a
            ' comma.
            ListOfDeletedIDs = ListOfDeletedIDs & "," & (grdDetailEntry.GetValue(enumGridDtlEntry.OrderAltrationDtlID)).ToString()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDetailEntry_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDetailEntry.GotFocus
        ' Moves the grid to column 0 and row -1 whenever it gains focus. RecordAdded and
        ' GetProduct do the same, so entry always starts from the same cell.
        grdDetailEntry.Col = 0
        grdDetailEntry.Row = -1

        grdAllRecords.EditMode = Janus.Windows.GridEX.EditMode.EditOff   'Add For Stop Edit Grid Columns When Grid Detail Entry GotFocus Because When Updating New Values In Details Column Of Modification Then Update All Pervious Value In Whole Column 
    End Sub

    Private Sub grdDetailEntry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdDetailEntry.KeyPress
    End Sub
    Private Sub grdDetailEntry_RecordAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDetailEntry.RecordAdded
        Try
            ' Writes the caption of the button column for a row the user typed directly into the
            ' grid. GetProduct writes it for rows it adds.
            grdDetailEntry.SetValue(enumGridDtlEntry.Delete, "Delete")
            GetTotal()
            grdDetailEntry.Col = 0
            grdDetailEntry.Row = -1
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDetailEntry_RecordsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDetailEntry.RecordsDeleted
        Try
            ' Totals are recomputed after the delete finishes, so they no longer count the removed
            ' row.
            GetTotal()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Alteration(Transaction) Events"

    ''' <summary>
    ''' These three buttons only pass control to UpdateBalance, CloseOrder and TimeBarred. Any
    ''' exception is shown as a message and does not leave the form.
    ''' </summary>
    Private Sub btnBalanceUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBalanceUpdate.Click
        Try
            UpdateBalance()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            CloseOrder()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnTimeBarred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeBarred.Click
        Try
            TimeBarred()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            ' Printing is refused when the search results grid holds no rows. The check uses
            ' grdAllRecords, not the detail grid.
            If grdAllRecords.RecordCount = 0 Then
                ShowInformationMessage(GetMessageString("gMsgNoRecordFoundForPrint"))
                Exit Sub
            End If
            Me.PrintReport(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub txtRange1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRange1.TextChanged
        Try
            ' Any text that IsNumeric rejects is cleared completely, so "12a" becomes an empty
            ' box. Setting the text to "" raises TextChanged once more, but the empty text is
            ' already there, so nothing more changes.
            If Not IsNumeric(txtRange1.Text.Trim) Then
                txtRange1.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub txtRange2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRange2.TextChanged
        Try
            If Not IsNumeric(txtRange2.Text.Trim) Then
                txtRange2.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' txtAdvance is the amount MarkSale charges. The same clearing rule applies here, so this box
    ''' holds either a number or nothing.
    ''' </summary>
    Private Sub txtAdvance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdvance.TextChanged
        Try
            If Not IsNumeric(txtAdvance.Text.Trim) Then
                txtAdvance.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtNewReceipt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewReceipt.TextChanged
        Try
            If Not IsNumeric(txtNewReceipt.Text.Trim) Then
                txtNewReceipt.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optClosingCreditCard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optClosingCreditCard.CheckedChanged
        Try
            ' When credit card is not the closing payment, the pay mode list is reset to value 0
            ' and locked. This way a stale card type is not kept.
            If optClosingCreditCard.Checked = False Then
                ddlClosingPayMode.SelectedValue = 0
                ddlClosingPayMode.Enabled = False
            Else
                ddlClosingPayMode.Enabled = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub TabOrderSearch_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabOrderSearch.Selected
        ' Any tab other than the first one puts the cursor in the phone search box.
        If e.TabPageIndex <> 0 Then
            txtSearchPhone.Focus()
        End If
    End Sub
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Dim objException As Exception
        Try
            ' Returns every search filter to its default: no text, the first status, new orders
            ' only, and all dates. Both date pickers are set to today so they are ready when a
            ' date range is chosen.
            chkShowOpenOrder.Checked = False
            txtSearchPhone.Text = String.Empty
            txtSearchCustomer.Text = String.Empty
            ddlSearchStatus.SelectedIndex = 0
            txtRange1.Text = String.Empty
            txtRange2.Text = String.Empty
            optSearchNewOrder.Checked = True
            dtpSearchStartDate.Value = Now.Date
            dtpSearchEndDate.Value = Now.Date
            optSearchAllDates.Checked = True
        Catch ex As Exception
            objException = ex
            ShowErrorMessage(objException.Message)
        End Try
    End Sub

    Private Sub chkHold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHold.CheckedChanged
        Try
            ' Copies the hold choice into the product code control, where AllowHold takes effect.
            txtProductCode.AllowHold = chkHold.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the product chosen in the product code control as a new detail line. A product already
    ''' in the grid is refused, and so are the two SKUs reserved for the balancing line in MarkSale.
    ''' User-defined products take their price and quantity from a dialog; the others take the
    ''' control's price and a quantity of 1.
    ''' </summary>
    Private Sub txtProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductCode.GetProduct
        Dim dtblGrdDetailEntry As DataTable
        Dim dblDiscount As Double
        Dim intDiscountID As Integer
        Dim strAltSKUID, strOrdSKUID As String
        Dim dtvAddGridColumns As DataView
        Dim dblDeleteContentWidth As Double
        Dim objDataRow, objInventoryDR As DataRow
        Dim dblCurInvStock As Double
        Try
            dtblGrdDetailEntry = CType(grdDetailEntry.DataSource, DataTable)
            If grdDetailEntry.RecordCount > 0 Then
                For Each objInventoryDR In dtblGrdDetailEntry.Rows
                    If Not IsDBNull(objInventoryDR.Item(enumGridDtlEntry.Sale_Item_ID)) Then
                        ' The duplicate check compares item IDs only. Adding a second line for the
                        ' same SKU is refused even if its price would differ.
                        If objInventoryDR.Item(enumGridDtlEntry.Sale_Item_ID) = txtProductCode.ProductItemID Then
                            ShowValidationMessage(GetMessageString("gstrMsgProductAlreadyExist"))
                            Exit Sub
                        End If
                    End If
                Next objInventoryDR
            End If
            dblDeleteContentWidth = 0
            If CBool(GetSystemConfigurationValue("IsShowShopInvMsg")) = True Then
                dblCurInvStock = DAL.ProductItemDAL.GetCurrentSKUStock(gObjUserInfo.ShopInfo.ShopID, txtProductCode.ProductItemID)
            End If
            ' Val turns a missing or non-numeric setting into 0, so in that case only an item ID
            ' of 0 would be refused below.
            strAltSKUID = Val(GetSystemConfigurationValue("Customer_Alteration_SKUID"))
            strOrdSKUID = Val(GetSystemConfigurationValue("Customer_Order_SKUID"))
            If CDbl(strAltSKUID) = txtProductCode.ProductItemID Or CDbl(strOrdSKUID) = txtProductCode.ProductItemID Then
                ShowErrorMessage(GetMessageString("gMsgSKUValidation"))
                Exit Sub
            End If
            objDataRow = dtblGrdDetailEntry.NewRow()
            objDataRow(enumGridDtlEntry.Sale_Item_ID) = txtProductCode.ProductItemID
            objDataRow(enumGridDtlEntry.ItemName) = txtProductCode.ProductName
            If txtProductCode.IsUserDefine Then
                Dim dlgUserPrice As New frmUserPrice
                dlgUserPrice.ShowInTaskbar = False
                ApplyStyleSheet(dlgUserPrice, dlgUserPrice.Name, "Form")
                dlgUserPrice.ShowDialog()
                objDataRow(enumGridDtlEntry.UnitPrice) = dlgUserPrice.SalePrice
                ' A quantity of zero or blank from the price dialog becomes 1, so a line never
                ' starts with quantity zero.
                objDataRow(enumGridDtlEntry.Qty) = IIf(Val(dlgUserPrice.Qty) = 0, 1, Val(dlgUserPrice.Qty))
                dlgUserPrice = Nothing
            Else
                objDataRow(enumGridDtlEntry.UnitPrice) = txtProductCode.Price
                objDataRow(enumGridDtlEntry.Qty) = 1
            End If
            objDataRow(enumGridDtlEntry.SalelinetemID) = 0
            ' The order date is rebuilt with hours and minutes only, so the seconds are dropped
            ' before the discount lookup. The call also fills intDiscountID, which is stored in
            ' Sale_Disc_ID below.
            objDataRow(enumGridDtlEntry.Sale_Unit_Disc) = SaleAndReturnDAL.GetSKUDiscountValue(gObjUserInfo.ShopInfo.ShopID, CInt(objDataRow(enumGridDtlEntry.Sale_Item_ID)), CDate(Format$(dtpOrderDate.Value.Date, "dd/MMM/yyyy") & " " & Format$(dtpOrderDate.Value, "hh:m tt")), CDbl(objDataRow(enumGridDtlEntry.UnitPrice)), CDbl(objDataRow(enumGridDtlEntry.Qty)), intDiscountID, False)
            dblDiscount = objDataRow(enumGridDtlEntry.Sale_Unit_Disc) * objDataRow(enumGridDtlEntry.Qty)    '''Add for Customer Order SKU
            objDataRow(enumGridDtlEntry.Sale_Disc_ID) = intDiscountID
            ' The new line's total is price * qty - unit discount * qty. For example, price 500,
            ' qty 2 and unit discount 25 give 1000 - 50 = 950, which is the same result as the
            ' formula in CellUpdated.
            objDataRow(enumGridDtlEntry.TotalPrice) = Val(objDataRow(enumGridDtlEntry.UnitPrice)) * Val(objDataRow(enumGridDtlEntry.Qty)) - (Val(dblDiscount))
            dtvAddGridColumns = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DataDictionary.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
            If dtvAddGridColumns.Count > 0 Then
                ' The delete button caption comes from the data dictionary entry for
                ' btnGridDelete, in the current system language. If there is no entry, the cell
                ' stays empty.
                objDataRow(enumGridDtlEntry.Delete) = dtvAddGridColumns.Item(0).Item(gstrSystemLanguage).ToString
                dblDeleteContentWidth = objDataRow(enumGridDtlEntry.TotalPrice)
            End If
            dtblGrdDetailEntry.Rows.Add(objDataRow)
            ' The table is bound again and refetched so the new row appears. GetTotal,
            ' ApplyGridSettings and MoveLast then show the totals and select the added line.
            grdDetailEntry.DataSource = dtblGrdDetailEntry
            grdDetailEntry.Refetch()
            GetTotal()
            grdDetailEntry.Col = 0
            grdDetailEntry.Row = -1
            ApplyGridSettings("")
            grdDetailEntry.MoveLast()
            txtProductCode.Focus()
            txtProductCode.txtProductCode.SelectionStart = 0
        Catch ex As Exception
            ' Unlike the other handlers, errors here are thrown on to whatever raised GetProduct
            ' instead of being shown as a message.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds the sale for the current order or alteration and saves it. Each grid row becomes a
    ''' sale item. One more line on the order or alteration SKU makes the items add up to the
    ''' advance amount, which is the sale's net total. Returns the result of SaleAndReturnDAL.Add.
    ''' </summary>
    Private Function MarkSale(ByVal objAlteration As CustomerAlteration, ByVal MyAction As EnumActions) As Boolean
        Try
            Dim skuModeID As Integer
            Dim strMsg As String
            mobjSaleModel = New SaleAndReturn
            With mobjSaleModel
                Dim objSaleRet As SaleAndReturnItems
                '***********************************************************************
                Dim dtbDetailEntry As DataTable
                Dim drwDetailEntry As DataRow
                '**************************************************************
                Dim dblUnitDiscount As Double
                Dim dtCurrentDate As Date
                '************************************************************
                dtCurrentDate = DAL.CBOCollectionDAL.GetServerDateTime()
                .SaleID = intSaleID
                .POSInvoiceNo = 0
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                ' Joins the date part of the order date with the time of day from the server
                ' clock.
                .SaleDateTime = CStr(dtpOrderDate.Value.Date) & Chr(32) & Format(dtCurrentDate, "hh:mm:ss tt")
                .CreditCard.CreditCardID = CInt(cboCreditCard.SelectedValue) 'Creditcard info
                .NetTotal = Val(txtAdvance.Text.Replace(",", ""))
                .UserInfo.UserID = gObjUserInfo.UserID
                .UserInfo.POSCode = gObjUserInfo.POSCode
                .Customer.MemberName = ""   ''' regarding customer order
                ' Links the sale to its order or alteration. For example, shop 12 and record 345
                ' give "12-345". ExternalRefType says whether this is an Order or an Alteration.
                .ExternalRefID = gObjUserInfo.ShopInfo.ShopID & "-" & objAlteration.OrderAltrationID
                .ExternalRefType = IIf(optNewOrder.Checked, "Order", "Alteration")
                ' If neither cash nor credit card is checked, TransactionType keeps the model's
                ' default value.
                If optCash.Checked Then
                    .TransactionType = EnumSaleTransactionType.Cash
                ElseIf optCreditCard.Checked Then
                    .TransactionType = EnumSaleTransactionType.CreditCard
                End If
                ' The whole advance goes to one payment type: all of it to CreditCardAmount when
                ' card is chosen, otherwise all of it to CashAmount. BalanceAmount is 0 in both
                ' cases.
                If optCreditCard.Checked Then
                    .BalanceAmount = 0
                    .CreditCardAmount = Val(txtAdvance.Text.Replace(",", ""))
                    .CashAmount = 0
                Else
                    .CreditCardAmount = 0
                    .BalanceAmount = 0
                    .CashAmount = Val(txtAdvance.Text.Replace(",", ""))
                End If
                ' Comments are cut to the first 250 characters of the description.
                .Comments = Strings.Left(txtDescription.Text, 250)
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.ScreenTitle = "Order And Alteration"
                .ActivityLog.UserID = gObjUserInfo.UserID
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID

                ''..........setting alteration amount.............
                Dim totalsaleamount As Double = 0
                Dim altrationamount As Double = 0
                Dim advancesaleamount As Double = 0
                '********************************************************************
                dtbDetailEntry = CType(grdDetailEntry.DataSource, DataTable)
                ' Commits the pending changes so rows deleted from the grid are gone before the
                ' loop reads the table.
                dtbDetailEntry.AcceptChanges()
                If optNewOrder.Checked Then
                    ' The balancing SKU depends on the mode: the order SKU for a new order,
                    ' otherwise the alteration SKU.
                    skuModeID = GetSystemConfigurationValue("Customer_Order_SKUID")
                Else
                    skuModeID = GetSystemConfigurationValue("Customer_Alteration_SKUID")
                End If
                '*****************************************************************
                For Each drwDetailEntry In dtbDetailEntry.Rows

                    ' Rows with no item ID are skipped and take no part in the sale or its total.
                    If IsDBNull(drwDetailEntry(enumGridDtlEntry.Sale_Item_ID)) Then Continue For
                    If drwDetailEntry(enumGridDtlEntry.Sale_Item_ID) <> 0 Or drwDetailEntry(enumGridDtlEntry.Sale_Item_ID) <> skuModeID Then

                        'Get values form datarow of datatable and stores these values to the 
                        ' model for insertion.
                        objSaleRet = New SaleAndReturnItems(CInt(drwDetailEntry(enumGridDtlEntry.SalelinetemID).ToString), CInt(drwDetailEntry(enumGridDtlEntry.Sale_Item_ID).ToString), CDbl(drwDetailEntry(enumGridDtlEntry.Qty).ToString), CDbl(drwDetailEntry(enumGridDtlEntry.UnitPrice).ToString), 0)
                        dblUnitDiscount = 0
                        With objSaleRet
                            .ProductBatchNo = 0
                            ' The unit discount is rounded to gintAmountRound decimals, and that
                            ' rounded value is also used for the running total. "" & value turns a
                            ' DBNull discount ID into "", which Val reads as 0.
                            .ProductUnitDiscount = [Math].Round(drwDetailEntry(enumGridDtlEntry.Sale_Unit_Disc), Utility.Utility.gintAmountRound)
                            .ProductDiscountID = Val("" & drwDetailEntry(enumGridDtlEntry.Sale_Disc_ID))
                        End With
                        ''.................setting total of alteration...........
                        totalsaleamount = totalsaleamount + System.Convert.ToDouble(drwDetailEntry(enumGridDtlEntry.Qty)) * (System.Convert.ToDouble(drwDetailEntry(enumGridDtlEntry.UnitPrice)) - objSaleRet.ProductUnitDiscount)
                        ' Each kept row adds qty * (price - rounded unit discount) to
                        ' totalsaleamount, which the balancing step compares with the advance.
                        .ListOfSaleItems.Add(objSaleRet)

                    End If

                Next
                '*****************************************************************
                If txtAdvance.Text = String.Empty Then
                    ' An empty advance counts as zero. The whole item total then becomes a
                    ' negative balancing line.
                    advancesaleamount = 0
                Else
                    advancesaleamount = System.Convert.ToDouble(txtAdvance.Text)
                End If

                ' Makes the item lines add up to the advance. With an advance of 1000 and items of
                ' 800, a line of qty 1 at 200 is added. With an advance of 500 and items of 800, a
                ' line of qty -1 at 300 is added. When the two are equal, no line is added.
                altrationamount = advancesaleamount - totalsaleamount
                If altrationamount <> 0 Then
                    If altrationamount > 0 Then
                        Dim objfinalsaleRet As New SaleAndReturnItems(0, skuModeID, 1, altrationamount, 0)
                        Dim dblUnitDisc As Double = 0
                        With objfinalsaleRet
                            .ProductBatchNo = 0
                            .ProductUnitDiscount = 0
                            .ProductDiscountID = 0
                        End With
                        .ListOfSaleItems.Add(objfinalsaleRet)
                    ElseIf altrationamount < 0 Then
                        ' A shortfall is entered as a negative quantity with a positive price, so
                        ' the line value (-1 * 300 = -300) brings the sum down to the advance.
                        Dim objfinalsaleRet As New SaleAndReturnItems(0, skuModeID, -1, -1 * altrationamount, 0)
                        Dim dblUnitDisc As Double = 0
                        With objfinalsaleRet
                            .ProductBatchNo = 0
                            dblUnitDisc = 0
                            .ProductUnitDiscount = 0
                            .ProductDiscountID = 0
                        End With
                        .ListOfSaleItems.Add(objfinalsaleRet)
                    End If
                End If
                'Calls BOL sale method to add data to Sales table
                'Returns true when the inserting data to sale table is successful.
                '*****************************************************************
            End With
            strMsg = ""
            ' Saves the model with the requested action. strMsg is given to Add, and the function
            ' returns the same True or False that Add returns.
            If New SaleAndReturnDAL().Add(mobjSaleModel, MyAction, strMsg, "") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Save errors are not shown here. They are passed on to the caller of MarkSale.
            Throw (ex)
        End Try
    End Function
#End Region
End Class
