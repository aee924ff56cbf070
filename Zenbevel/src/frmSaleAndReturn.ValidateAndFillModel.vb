' Checks a sale-and-return entry and then turns the form into a `Model.SaleAndReturn` for the data
' layer. `IsValidate` runs the on-screen checks first, but only in New or Edit mode: below-cost
' and return-rights rules, payment-method rules, the salesperson requirement, item count and
' adjustment. It then calls `FillModel`, which replaces `mobjModel` with a fresh copy built from
' the controls and the grid's data table. The rebuilt model goes to `SaleAndReturnDAL` for a save,
' update or delete check. Money values are read from text boxes with commas removed and parsed
' with `Val`, so text that is not numeric counts as 0.
Imports Utility.ModuleUtility
Imports System.Data.SqlClient
Imports Utility
Imports DAL
Imports System.Threading.BackgroundWorker
Imports System.Data.DataView

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Validation Function"
    ''' <summary>
    ''' Stops at the first failing check, shows a message and usually focuses the control involved
    ''' before returning False. In View mode the on-screen checks are skipped and it goes straight
    ''' to `FillModel` and the data-layer checks. The Condition values "BackEndDeleteValidation" and
    ''' "For Holding" skip the cost and salesperson checks.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = Utility.EnumDataMode.New Or Mode = Utility.EnumDataMode.Edit Then

                ' The row loop runs only when returns are not permitted or a below-cost
                ' restriction is on, either from the shop setting or from the `RestrictBelowCost`
                ' flag.
                If Condition <> "BackEndDeleteValidation" AndAlso Condition <> "For Holding" AndAlso (Not ReturnRights Or gobjShopSettings.RestrictBelowCostSales.ToUpper = "TRUE" Or RestrictBelowCost) Then
                    Dim dblTotalCost As Double
                    Dim dblSumTotalCost As Double
                    Dim objRow As Janus.Windows.GridEX.GridEXRow
                    For Each objRow In grdSaleReturn.GetRows
                        If ReturnRights = False Then
                            ' A negative quantity marks a return line, which is rejected when the
                            ' user has no return rights.
                            If objRow.Cells(EnumGridSaleItems.Qty).Value < 0 Then
                                ShowValidationMessage(GetMessageString("gMsgReturnNotAllowed"))
                                txtProductCode.Focus()
                                Return False
                            End If
                        End If
                        If (gobjShopSettings.RestrictBelowCostSales.ToUpper = "TRUE" Or RestrictBelowCost) Then
                            If (objRow.Cells(EnumGridSaleItems.Qty).Value) < 0 Then
                                ' Adds up the net value of return lines: line total, minus its
                                ' customer-discount percentage, minus its share of the marketing
                                ' discount (line total / gross total), plus VAT when prices
                                ' exclude VAT. Example: total 100, discount 10%, marketing 20 on
                                ' gross 400, VAT 5 excluded gives 100 - 10 - 5 + 5 = 90.
                                dblTotalCost = dblTotalCost + Math.Abs(objRow.Cells(EnumGridSaleItems.Total).Value) - (Math.Abs(Val(objRow.Cells(EnumGridSaleItems.Total).Text.Replace(",", ""))) * Val(txtCustomer.DiscountPercentage) / 100) - (Val(txtMarketingDiscount.Text.Replace(",", "")) / Val(txtGrossTotal.Text.Replace(",", "")) * Math.Abs(Val(objRow.Cells(EnumGridSaleItems.Total).Text.Replace(",", "")))) + IIf(PriceIncludeVat, 0, Math.Abs(Val(objRow.Cells(EnumGridSaleItems.VAT).Value)))
                            Else
                                ' Compares the per-unit price after the unit discount with average
                                ' cost. Example: rate 50, discount 8 and average cost 45 gives 42
                                ' < 45, so the line is flagged. A hard restriction rejects it;
                                ' otherwise the user confirms, and answering No moves the grid to
                                ' that row.
                                If (objRow.Cells(EnumGridSaleItems.UnitRate).Value - objRow.Cells(EnumGridSaleItems.UnitDiscount).Value) < objRow.Cells(EnumGridSaleItems.AvgCost).Value Then
                                    If RestrictBelowCost = True Then
                                        ShowValidationMessage(GetMessageString("gMsgRestrictCostSingle"))
                                        grdSaleReturn.MoveTo(objRow)
                                        Return False
                                    Else
                                        If ShowConfirmationMessage("{ " & objRow.Cells(EnumGridSaleItems.ProductName).Text & " } " & GetMessageString("gMsgWarnCostSingle"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                                            grdSaleReturn.MoveTo(objRow)
                                            Return False
                                        End If
                                    End If
                                End If
                                ' Sale lines add their cost at average cost times the absolute
                                ' quantity, for the whole-invoice check below.
                                dblSumTotalCost = dblSumTotalCost + (objRow.Cells(EnumGridSaleItems.AvgCost).Value * Math.Abs(objRow.Cells(EnumGridSaleItems.Qty).Value))
                            End If
                        End If
                    Next
                    ' The invoice-level check depends only on the shop setting, while
                    ' `RestrictBelowCost` decides between a hard stop and a confirmation.
                    If gobjShopSettings.RestrictBelowCostSales.ToUpper = "TRUE" Then
                        ' The returned value is added back onto the net total, so the sale cost is
                        ' compared with what the sold lines bring in. Example: net 500 plus
                        ' returns 90 gives 590, so a cost of 600 triggers the message.
                        If dblSumTotalCost > Val(txtNetTotal.Text.Replace(",", "") + dblTotalCost) Then
                            If RestrictBelowCost = True Then
                                ShowValidationMessage(GetMessageString("gMsgRestrictCostTotal"))
                                Return False
                            Else
                                If ShowConfirmationMessage(GetMessageString("gMsgWarnCostTotal"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
                ' A split cash/card payment needs a card, a cash part that is not zero, and cash
                ' below the net total so the card covers the rest.
                If optCashCredit.Checked Then
                    If (ddlCreditCard.SelectedIndex = 0) Then
                        ShowValidationMessage(GetMessageString("gMsgCreditCardValidation"))
                        ddlCreditCard.Focus()
                        Return False
                    ElseIf Val(txtCash.Text) = 0 Then
                        ShowValidationMessage(GetMessageString("gMsgSplictInvAmtGrZeroValidation"))
                        txtCash.Focus()
                        Return False
                    ElseIf Val(txtCash.Text.Replace(",", "").ToString) > 0 AndAlso Val(txtCash.Text.Replace(",", "").ToString) >= Val(txtNetTotal.Text.Replace(",", "").ToString) Then
                        ShowValidationMessage(GetMessageString("gMsgSplictInvAmtLessThanTotal"))
                        txtCash.Focus()
                        Return False
                    End If
                ElseIf optCreditCard.Checked Then
                    If ddlCreditCard.SelectedIndex = 0 Then
                        ShowValidationMessage(GetMessageString("gMsgCreditCardValidation"))
                        ddlCreditCard.Focus()
                        Return False
                    End If
                ElseIf optCash.Checked Then
                    ' A negative balance means the cash tendered is less than the net total.
                    If Val(txtBalance.Text.Replace(",", "").ToString) < 0 Then
                        ShowValidationMessage(GetMessageString("gMsgInvAmtLessThanTotal"))
                        txtCash.Focus()
                        txtCash.SelectAll()
                        Return False
                    End If
                ElseIf optCredit.Checked Then
                    ' The credit-limit check applies only to new invoices with
                    ' `RestrictCreditLimit` set. Net totals of zero or less and holding or delete
                    ' calls pass without it.
                    If Mode <> EnumDataMode.Edit Then
                        'Credit Limit Check
                        If RestrictCreditLimit Then
                            If Val(txtNetTotal.Text.Replace(",", "").ToString) <= 0 Then
                            ElseIf Condition = "BackEndDeleteValidation" Or Condition = "For Holding" Then
                            Else
                                ' The available credit is the limit minus the current receivable.
                                ' Example: limit 10,000 and receivable 8,500 leave 1,500, so a net
                                ' of 2,000 is rejected.
                                If Val(txtNetTotal.Text.Replace(",", "").ToString) > (Val(txtCreditLimit.Text.Replace(",", "").ToString) - Val(txtCurrentReceivale.Text.Replace(",", "").ToString)) Then
                                    ShowValidationMessage(GetMessageString("gMsgStrCreditLimitNotAllowed"))
                                    txtProductCode.Focus()
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If

                ' The setting is compared as exactly "True", with case mattering, unlike the
                ' `ToUpper` comparison used for the below-cost setting.
                If gobjShopSettings.SalesPersonRequire = "True" Then
                    If Condition <> "BackEndDeleteValidation" AndAlso Condition <> "For Holding" Then
                        If txtEmployeeCode.txtEmployeeCode.Text.Trim.Length <= 0 Then
                            ShowValidationMessage(GetMessageString("gMsgSTRSPersonRequire"))
                            txtEmployeeCode.Focus()
                            Return False
                        End If
                    End If
                End If


                ' Grid rows are counted here; a second count after `FillModel` catches grids whose
                ' lines all have zero quantity.
                If grdSaleReturn.RowCount <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgSelectOneItem"))
                    txtProductCode.Focus()
                    Return False
                End If
                If isValidAdjustment() = False Then
                    txtAdjustment.Focus()
                    Return False
                End If
            End If

            ' `FillModel` runs in every mode, so the data-layer checks below always see a model
            ' rebuilt from the current screen.
            FillModel()
            Dim objSaleAndReturnDAL As SaleAndReturnDAL = New SaleAndReturnDAL
            If mobjModel.ListOfSaleItems.Count <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgSelectOneItem"))
                txtProductCode.Focus()
                Return False
            End If

            ' Split cash/card invoices cannot go through the back-end update path at all.
            If Condition = "BackEndUpdateValidation" Then
                If optCashCredit.Checked Then
                    ShowErrorMessage(GetMessageString("gMsgSplitInvCantUpdateValidation"))
                    Return False
                End If
                Return objSaleAndReturnDAL.IsValidateForUpdate(mobjModel)
            End If
            If Condition = "BackEndDeleteValidation" Then
                Return objSaleAndReturnDAL.IsValidateForDelete(mobjModel)
            End If
            ' For any other Condition the model is passed to `IsValidateForSave`, and the method
            ' returns True once that call finishes without throwing.
            objSaleAndReturnDAL.IsValidateForSave(mobjModel)

            Return True
        Catch ex As Exception
            ' Exceptions are passed back to the caller, which handles the display.
            Throw ex
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Builds `mobjModel` from the header controls and one item per grid line with a quantity that
    ''' is not zero, spreading invoice-level discounts over the lines.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' Commits any cell still being edited into the data source, so the table read below
            ' matches the screen.
            grdSaleReturn.UpdateData()
            ' Each call replaces the previous model, so items are never added twice across calls.
            mobjModel = New Model.SaleAndReturn
            With mobjModel
                Dim dtServerDateTime As DateTime = CBOCollectionDAL.GetServerDateTime()

                .SaleID = mintPkId
                .POSInvoiceNo = txtPOSInvoiceNo.Text
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                ' The date comes from the picker and the time of day from the server clock, joined
                ' as text.
                .SaleDateTime = dtSaleDate.Value.Date & " " & Format(dtServerDateTime, "hh:mm:ss tt")
                .Customer.MemberID = txtCustomer.CustomerID
                .Customer.MemberName = txtCustomerName.Text
                .GrossTotal = Val(txtGrossTotal.Text.Replace(",", ""))
                .CustomerDiscount = Val(txtCustomerDiscount.Text.Replace(",", ""))
                ' The marketing discount counts only when its checkbox is ticked; otherwise 0 is
                ' stored.
                .MarketingDiscount = IIf(chkMarketDiscount.Checked = True, Val(txtMarketingDiscount.Text.Replace(",", "")), 0)
                .AdjustmentAmount = Val(txtAdjustment.Text.Replace(",", ""))
                .VATAmount = Val(txtVAT.Text.Replace(",", ""))
                .CreditCard.CreditCardID = ddlCreditCard.SelectedValue
                .NetTotal = Val(txtNetTotal.Text.Replace(",", ""))
                .UserInfo.UserID = gObjUserInfo.UserID
                .UserInfo.POSCode = gObjUserInfo.POSCode
                .HoldingSaleID = mintPkHoldingId
                .AllowCutPieceDiscount = chkCPDiscount.Checked

                .Employee.ShopEmployeeID = txtEmployeeCode.EmployeeID
                If optCash.Checked Then
                    .TransactionType = EnumSaleTransactionType.Cash
                ElseIf optCreditCard.Checked Then
                    .TransactionType = EnumSaleTransactionType.CreditCard
                ElseIf optCredit.Checked Then
                    .TransactionType = EnumSaleTransactionType.Credit
                ElseIf optCashCredit.Checked Then
                    .TransactionType = EnumSaleTransactionType.CashCredit
                End If

                ' Sets how the payment is split. For split cash/card, the balance box is the card
                ' part and cash is the rest; example: net 1,000 and balance 600 give card 600 and
                ' cash 400. A card-only sale puts the whole net on the card, and cash or credit
                ' take the balance and cash boxes as entered.
                If optCashCredit.Checked Then
                    .BalanceAmount = 0
                    .CreditCardAmount = Val(txtBalance.Text.Replace(",", ""))
                    .CashAmount = Val(txtNetTotal.Text.Replace(",", "")) - Val(txtBalance.Text.Replace(",", ""))
                ElseIf optCreditCard.Checked Then
                    .BalanceAmount = 0
                    .CreditCardAmount = Val(txtNetTotal.Text.Replace(",", ""))
                    .CashAmount = 0
                Else
                    .CreditCardAmount = 0
                    .BalanceAmount = Val(txtBalance.Text.Replace(",", ""))
                    .CashAmount = Val(txtCash.Text.Replace(",", ""))
                End If
                .Comments = txtComments.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.ScreenTitle = "Sales and Return"
                .ActivityLog.UserID = gObjUserInfo.UserID
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID

                .CustomerShopID = txtCustomer.SelectedCustomerShopID
                .NoOfCopies = Val(txtNoofCopies.Text.Trim)

                Dim dtSaleItems As DataTable
                dtSaleItems = grdSaleReturn.DataSource
                ' Commits row states in the grid's table before its rows are read.
                dtSaleItems.AcceptChanges()
                Dim dblMarkDisRate As Double
                Dim dblTotalAmount As Double
                For Each objRow As DataRow In dtSaleItems.Rows
                    ' Absolute rounded line totals are summed, so return lines add to the base
                    ' used for sharing discounts, just as sale lines do.
                    dblTotalAmount = dblTotalAmount + Math.Abs(Math.Round(Val(objRow(EnumGridSaleItems.Total).ToString.Replace(",", "")), gintAmountRound))

                Next
                For Each objRow As DataRow In dtSaleItems.Rows
                    ' Each line's share of the summed totals, or 0 when the sum is zero. Example:
                    ' lines of 300 and -100 give a base of 400, so the shares are 0.75 and 0.25.
                    dblMarkDisRate = IIf(Val(dblTotalAmount) = 0, 0, Math.Abs(Val(objRow(EnumGridSaleItems.Total).ToString.Replace(",", ""))) / Val(dblTotalAmount))
                    Dim dblUnitCost As Double
                    Dim dblUnitPrice As Double
                    ' A "Single" unit or a missing factor keeps the rate and quantity as they are.
                    ' Otherwise both are converted to the base unit. Example: rate 120 for a unit
                    ' with factor 12 and quantity 2 becomes price 10 and quantity 24.
                    ' `dblUnitCost` holds this rounded quantity.
                    If objRow(EnumGridSaleItems.ConUnit).ToString = "Single" Or Val(objRow(EnumGridSaleItems.ConversionFactor)) = 0 Then
                        dblUnitPrice = objRow(EnumGridSaleItems.UnitRate)
                        dblUnitCost = Math.Round(Val(objRow(EnumGridSaleItems.Qty).ToString.Replace(",", "")), gintQtyRound)
                    Else
                        If Val(objRow(EnumGridSaleItems.ConversionFactor)) <> 0 Then
                            dblUnitPrice = Math.Round(Val(CDbl(objRow(EnumGridSaleItems.UnitRate).ToString.Replace(",", "")) / CDbl(objRow(EnumGridSaleItems.ConversionFactor).ToString.Replace(",", ""))), gintAmountRound)
                        End If
                        If Val(objRow(EnumGridSaleItems.ConversionFactor)) <> 0 Then
                            dblUnitCost = Math.Round(Val(CDbl(objRow(EnumGridSaleItems.Qty).ToString.Replace(",", "")) * CDbl(objRow(EnumGridSaleItems.ConversionFactor).ToString.Replace(",", ""))), gintQtyRound)
                        End If
                    End If
                    Dim dblUnitPrice_VATINCLUDE As Double
                    Dim dblRate_VATINCLUDE As Double
                    ' Produces both a VAT-exclusive price and a VAT-inclusive rate. When prices
                    ' include VAT, the VAT column is subtracted; otherwise the VatRate column is
                    ' added.
                    If PriceIncludeVat Then
                        dblUnitPrice_VATINCLUDE = dblUnitPrice - Math.Round(objRow(EnumGridSaleItems.VAT), gintAmountRound)
                        dblRate_VATINCLUDE = dblUnitPrice
                    Else
                        dblUnitPrice_VATINCLUDE = dblUnitPrice
                        dblRate_VATINCLUDE = dblUnitPrice + Math.Round(Val(objRow(EnumGridSaleItems.VatRate).ToString), gintAmountRound)
                    End If

                    ' Concatenating with "" lets an empty line ID become 0 through `Val`, so the
                    ' line is treated as new.
                    Dim objSaleAndReturnItems As Model.SaleAndReturnItems = New Model.SaleAndReturnItems(Val("" & objRow(EnumGridSaleItems.SaleLineItemID)), CInt(objRow(EnumGridSaleItems.ProductItemID)), dblUnitCost, dblUnitPrice_VATINCLUDE, dblRate_VATINCLUDE)
                    Dim dblTotalMarketingDiscount As Double = 0
                    With objSaleAndReturnItems
                        dblTotalMarketingDiscount = 0
                        .ProductUnitDiscount = Math.Round(objRow(EnumGridSaleItems.UnitDiscount), gintAmountRound)
                        Try
                            ' A VAT value that is NaN or cannot be converted is stored as 0.
                            If Double.IsNaN(objRow(EnumGridSaleItems.VatRate)) Then
                                .VATValue = 0
                            Else
                                .VATValue = Math.Round(objRow(EnumGridSaleItems.VatRate), gintAmountRound)
                            End If
                        Catch ex As Exception
                            .VATValue = 0
                        End Try

                        .AvgCost = Math.Round(objRow(EnumGridSaleItems.AvgCost), gintAmountRound)
                        .ProductDiscountID = Val("" & objRow(EnumGridSaleItems.DiscountID))
                        ' Holds the line's share of the gross total (line total / gross), not an
                        ' amount, and is 0 when the gross is zero.
                        If Val(txtGrossTotal.Text.Replace(",", "")) = 0 Then dblTotalMarketingDiscount = 0 Else dblTotalMarketingDiscount = CDbl(objRow(EnumGridSaleItems.Total) / Val(txtGrossTotal.Text.Replace(",", "")))
                        ' For customers with a type, the grid's per-unit customer discount is
                        ' used. Otherwise the invoice customer discount is shared by line and
                        ' divided by quantity. Example: a line of 200 on a gross of 1,000 with a
                        ' discount of 50 gives 10, which is 2.5 per unit for a quantity of 4.
                        If Val(txtCustomer.CustomerTypeID) > 0 Then
                            .CustomerDiscountPerUnit = Math.Round(Val(objRow(EnumGridSaleItems.CustDisc).ToString), gintAmountRound)
                        Else
                            .CustomerDiscountPerUnit = Math.Abs(dblTotalMarketingDiscount * Val(txtCustomerDiscount.Text.Replace(",", "")) / Math.Round(objRow(EnumGridSaleItems.Qty), gintQtyRound))
                        End If

                        ' The marketing discount and the adjustment are spread using the
                        ' absolute-total share from the first loop. Example: a marketing discount
                        ' of 40 at a share of 0.75 gives 30 on that line.
                        .MarketingDiscountOnProduct = Math.Round(dblMarkDisRate * Val(IIf(chkMarketDiscount.Checked = True, txtMarketingDiscount.Text.Replace(",", ""), 0)), gintAmountRound)
                        .AdjustmentOnProduct = Math.Round(dblMarkDisRate * Val(txtAdjustment.Text.Replace(",", "")), gintAmountRound)
                        .ProductBatchNo = objRow(EnumGridSaleItems.BatchNo).ToString
                        ' A factor of 0 marks a single unit. A multi-unit line also has its unit
                        ' discount divided by the factor, replacing the value set above, so it
                        ' matches the converted base-unit price.
                        If objRow(EnumGridSaleItems.ConUnit).ToString = "Single" Or Val(objRow(EnumGridSaleItems.ConversionFactor)) = 0 Then
                            .Con_Factor = 0
                        Else
                            .Con_Factor = CDbl(objRow(EnumGridSaleItems.ConversionFactor).ToString)
                            .ProductUnitDiscount = Math.Round(Val(objRow(EnumGridSaleItems.UnitDiscount) / objRow(EnumGridSaleItems.ConversionFactor)), gintAmountRound)
                        End If
                    End With
                    ' Lines with zero quantity are left out, which is why `IsValidate` counts the
                    ' items again after filling.
                    If objSaleAndReturnItems.Qty <> 0 Then  'sale item should not be empty 
                        .ListOfSaleItems.Add(objSaleAndReturnItems)
                    End If
                Next
            End With

        Catch ex As Exception
            ' Errors go back to `IsValidate` or any other caller unchanged.
            Throw ex
        End Try
    End Sub

End Class
