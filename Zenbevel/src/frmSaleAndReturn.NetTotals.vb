' Recomputes the sale-and-return grid's line amounts, footer sums and the form's total boxes:
' customer discount, VAT, gross total, marketing discount, net gross total and net total.
' GetNetTotalValue drives the work and calls GetCustomerDiscountValue twice, once before and once
' after it rewrites the line amounts, so the discount box matches the current rows.
' GetCustomerDiscountValue writes each line's discount into grid column 20 from the cached
' customer discount table and returns the sum of column 25. Both push grid edits into the bound
' DataTable and commit them with AcceptChanges between steps. Rounding digits come from
' Utility.gintAmountRound for amounts and Utility.gintQtyRound for quantities.
Imports System.Data
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Partial Public Class frmSaleAndReturn
   Inherits System.Windows.Forms.Form

#Region "Function - Sales Return Netting"

    ''' <summary>
    ''' Returns 0 on every path, so its work is the side effects on the grid and text boxes. It does
    ''' nothing until blnIsFormLoaded is True, and it ends by running the cash text-changed handler.
    ''' </summary>
    Private Function GetNetTotalValue() As Double

        Dim dblVAT As Double
        Dim dblBalance As Double
        Dim dblAdjustment As Double
        Dim dblGrossTotal As Double
        Dim dblCustomerDiscount As Double
        Dim dblNetGrossTotal As Object
        Dim dblMarketingDiscount As Double

        Dim drp As DataRow

        Dim dblTotalGrossAmount As Double
        Dim dblTotalDiscountAmount As Double

        GetNetTotalValue = 0

        If blnIsFormLoaded = False Then Exit Function
        ' Apostrophes are stripped before Val. The format pattern gets as many decimal zeros as
        ' gintAmountRound, so 1234.5 with 2 digits shows as 1,234.50, and with 0 digits shows as
        ' 1,235.
        txtCustomerDiscount.Text = Format(Math.Round(Val(CStr(GetCustomerDiscountValue).ToString.Replace("'", "")), Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        grdSaleReturn.Update()
        ' Pushes pending grid edits into the bound DataTable before the table is read directly
        ' below.
        grdSaleReturn.UpdateData()

        Dim dgrid As DataTable
        dgrid = grdSaleReturn.DataSource

        ' Accepts pending row changes so the loop starts from committed rows.
        dgrid.AcceptChanges()

        '***** Recalculate VAT with the price after Customer Discount to be deducted
        dblTotalGrossAmount = 0
        dblTotalDiscountAmount = 0
        For Each drp In dgrid.Rows
            ' Column 24 gets the line VAT: VatRate rounded, times QTY, and also times Con_Factor
            ' when Unit is "Pack" with a positive factor. VatRate 0.5 and QTY 2 give 12 for a Pack
            ' with factor 12, and 1 otherwise.
            drp.Item(24) = IIf(drp("Unit").ToString = "Pack", IIf(Val(drp("Con_Factor").ToString) > 0, Math.Round(Val(drp("VatRate").ToString), Utility.gintAmountRound) * Val(drp("QTY").ToString) * Val(drp("Con_Factor").ToString), Math.Round(Val(drp("VatRate").ToString), Utility.gintAmountRound) * Val(drp("QTY").ToString)), Math.Round(Val(drp("VatRate").ToString), Utility.gintAmountRound) * Val(drp("QTY").ToString))
            ' When prices include VAT and discounts are not taken from the tag price, column 26 is
            ' one of two amounts, chosen by column 11.
            If (PriceIncludeVat AndAlso DiscountFromTagPrice = False) Then
                ' Column 9 is divided by one plus column 12 as a percentage, rounded, then times
                ' column 13, less column 15: 115 with 15 gives 100, times 2 is 200, less 10 is
                ' 190.
                dblTotalDiscountAmount = Math.Round(Math.Round(Val(drp(9).ToString) / (1 + (Val(drp(12).ToString) / 100)), Utility.gintAmountRound) * Val(drp(13).ToString), Utility.gintAmountRound) - Math.Round(Val(drp(15).ToString), Utility.gintAmountRound)
                ' Column 9 less column 10, times column 13, less column 15: (115 - 5) * 2 - 10
                ' gives 210.
                dblTotalGrossAmount = ((Val(drp(9).ToString) - Val(drp(10).ToString)) * Val(drp(13).ToString)) - Val(drp(15).ToString)
                ' A column 11 of "Value" keeps the amount with VAT; any other value uses the
                ' VAT-stripped amount.
                drp.Item(26) = IIf(drp(11).ToString = "Value", Math.Round(dblTotalGrossAmount, Utility.gintAmountRound), Math.Round(dblTotalDiscountAmount, Utility.gintAmountRound))
            Else
                ' Otherwise column 26 is column 9 times column 13 less column 15, with no VAT
                ' stripped.
                dblTotalGrossAmount = (Val(drp(9).ToString) * Val(drp(13).ToString)) - Val(drp(15).ToString)
                drp.Item(26) = Math.Round(dblTotalGrossAmount, Utility.gintAmountRound)
            End If
            dgrid.AcceptChanges()
        Next
        grdSaleReturn.Update()
        grdSaleReturn.UpdateData()
        ' Read again now that the line amounts have been rewritten.
        txtCustomerDiscount.Text = Format(Math.Round(Val(CStr(GetCustomerDiscountValue).ToString.Replace("'", "")), Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        '''
        ' The following codes is to cal the Gross total value 
        '''
        dblGrossTotal = 0
        dblAdjustment = 0
        dblVAT = 0
        dblBalance = 0
        ' Footer totals are written only when the grid has rows. With none, every total stays 0
        ' and the boxes below show zero.
        If grdSaleReturn.RowCount > 0 Then
            ' Column 13 is summed with quantity precision, the other columns with amount
            ' precision.
            dblAdjustment = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(13), AggregateFunction.Sum)), Utility.gintQtyRound)
            dblBalance = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(15), AggregateFunction.Sum)), Utility.gintAmountRound)
            dblGrossTotal = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(16), AggregateFunction.Sum)), Utility.gintAmountRound)
            dblVAT = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(24), AggregateFunction.Sum)), Utility.gintAmountRound)
            ' A NaN sum from the grid counts as zero VAT.
            If Double.IsNaN(dblVAT) Then
                dblVAT = 0
            End If
            ' In the VAT-included, not-from-tag-price case, the gross total comes from column 26
            ' instead of column 16.
            If (PriceIncludeVat AndAlso DiscountFromTagPrice = False) Then
                dblGrossTotal = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(26), AggregateFunction.Sum)), Utility.gintAmountRound)
            End If
            grdSaleReturn.GetTotalRow.Cells(13).Text = Format(Math.Round(dblAdjustment, Utility.gintQtyRound), IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)))
            grdSaleReturn.GetTotalRow.Cells(15).Text = Format(Math.Round(dblBalance, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
            grdSaleReturn.GetTotalRow.Cells(16).Text = Format(Math.Round(dblGrossTotal, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
            grdSaleReturn.GetTotalRow.Cells(24).Text = Format(Math.Round(dblVAT, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        End If

        ' A zero VAT total writes zero into txtVAT.
        If dblVAT <> 0 Then
            txtVAT.Text = Format(Math.Round(dblVAT, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        Else
            txtVAT.Text = Format(Math.Round(0, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        End If


        txtGrossTotal.Text = Format(Math.Round(dblGrossTotal, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))

        ' Commas are removed before Val, because Val stops at the first comma and would read
        ' "1,234.50" as 1.
        dblCustomerDiscount = Math.Round(Val(txtCustomerDiscount.Text.Replace(",", "")), Utility.gintAmountRound)
        Dim blnIsLastMonthDiscount As Boolean
        blnIsLastMonthDiscount = False
        If grdSaleReturn.RowCount > 0 Then
            ' The marketing discount is looked up for the shop, the sale date and time, and the
            ' gross total less the customer discount. For example, a gross of 1000 with a customer
            ' discount of 30 gives 970 as the base.
            txtMarketingDiscount.Text = Format(Math.Round(CDbl(DAL.SaleAndReturnDAL.GetMarketingDiscountValue(gObjUserInfo.ShopInfo.ShopID, CDate(dtSaleDate.Value.Date & " " & dtSaleTime.Text), Val(txtGrossTotal.Text.Replace(",", "")) - Val(txtCustomerDiscount.Text.Replace(",", "")), blnIsLastMonthDiscount)), Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        Else
            txtMarketingDiscount.Text = Format(Math.Round(0, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        End If



        ' UpdateExpressions can change grid values, so the VAT and gross sums are read again after
        ' it.
        UpdateExpressions()


        dgrid.AcceptChanges()
        grdSaleReturn.Update()
        grdSaleReturn.UpdateData()

        dblVAT = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(24), AggregateFunction.Sum)), Utility.gintAmountRound)
        If Double.IsNaN(dblVAT) Then
            dblVAT = 0
        End If

        If (PriceIncludeVat AndAlso DiscountFromTagPrice = False) Then
            dblGrossTotal = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(26), AggregateFunction.Sum)), Utility.gintAmountRound)
        End If

        ' The VAT box is refreshed only when both it and the new sum are nonzero, so a box already
        ' showing zero stays zero.
        If Val(txtVAT.Text) <> 0 AndAlso dblVAT <> 0 Then
            txtVAT.Text = Format(Math.Round(dblVAT, Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        End If

        ' The marketing discount counts only while chkMarketDiscount is checked.
        dblMarketingDiscount = Math.Round(Val(IIf(chkMarketDiscount.Checked = True, txtMarketingDiscount.Text.Replace(",", ""), 0)), Utility.gintAmountRound)
        ' For example, a gross of 1000 with a checked marketing discount of 50 and a customer
        ' discount of 30 gives 920.
        dblNetGrossTotal = Math.Round(dblGrossTotal - (IIf(chkMarketDiscount.Checked = True, dblMarketingDiscount, 0) + dblCustomerDiscount), Utility.gintAmountRound)
        txtNetGrossTotal.Text = Format(Math.Round(dblGrossTotal - (IIf(chkMarketDiscount.Checked = True, dblMarketingDiscount, 0) + dblCustomerDiscount), Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))

        ' Adjustment and VAT are read back from their boxes, so values typed into txtAdjustment
        ' take part in the net total.
        dblAdjustment = Math.Round(Val(txtAdjustment.Text.Replace(",", "")), Utility.gintAmountRound)
        dblVAT = Math.Round(Val(txtVAT.Text.Replace(",", "")), Utility.gintAmountRound)

        Dim affectedTax = PriceIncludeVat
        ' VAT is added only when prices exclude VAT: 920 plus an adjustment of 5 plus VAT of 40
        ' gives 965, and with VAT-inclusive prices the result is 925.
        txtNetTotal.Text = Format(Math.Round((dblNetGrossTotal + (dblAdjustment + IIf(affectedTax, 0, dblVAT))), Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        ' In the VAT-included, not-from-tag-price case the VAT is added back, since column 26 may
        ' hold VAT-stripped amounts.
        If (PriceIncludeVat AndAlso DiscountFromTagPrice = False) Then
            txtNetTotal.Text = Format(Math.Round((dblNetGrossTotal + (dblAdjustment + dblVAT)), Utility.gintAmountRound), IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintAmountRound)))
        End If

        ' The checkbox stays enabled unless blnIsLastMonthDiscount is True after the marketing
        ' discount lookup.
        chkMarketDiscount.Enabled = Not blnIsLastMonthDiscount
        ' Calls the cash text-changed handler directly, with no event args, once the net total box
        ' is set.
        txtCash_TextChanged(txtCash, Nothing)

    End Function

    ''' <summary>
    ''' Returns 0 when the grid is missing or empty, or after an error is shown. Otherwise it
    ''' returns the footer sum of column 25.
    ''' </summary>
    Private Function GetCustomerDiscountValue() As Double

        Dim grow As GridEXRow

        Dim dtCustomerDiscount As DataTable
        Dim dblTotalCustomerDiscount As Double

        Try
            grdSaleReturn.UpdateData()
            dblTotalCustomerDiscount = 0
            If grdSaleReturn Is Nothing Then Exit Function
            If grdSaleReturn.RowCount <= 0 Then Exit Function
            For Each grow In grdSaleReturn.GetRows
                ' Filters the customer discount table cached in gObjMyAppHashTable by the
                ' customer's type id and the row's Line Item value. The first matching row
                ' supplies the percentage.
                dtCustomerDiscount = Utility.GetFilterDataFromDataTable(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.CustomerDiscountValue.ToString), "[Customer Type ID]=" & txtCustomer.CustomerTypeID & " and [Line Item ID]=" & grow.Cells("Line Item").Value.ToString & "", "").ToTable("Itesm")
                If dtCustomerDiscount.Rows.Count > 0 Then
                    ' A matching discount is applied only when the customer type id is positive.
                    If Val(txtCustomer.CustomerTypeID) > 0 Then
                        If PriceIncludeVat Then
                            dblTotalCustomerDiscount += Math.Round((Val(grow.Cells(9).Value) - Val(grow.Cells(14).Value) - Val(grow.Cells(10).Value)) * Math.Round(Val(dtCustomerDiscount.Rows(0)("Discount Percentage")) / 100, Utility.gintAmountRound), Utility.gintAmountRound) * Val(grow.Cells(13).Value)
                        Else
                            dblTotalCustomerDiscount += Math.Round((Val(grow.Cells(9).Value) - Val(grow.Cells(14).Value)) * Math.Round(Val(dtCustomerDiscount.Rows(0)("Discount Percentage")) / 100, Utility.gintAmountRound), Utility.gintAmountRound) * Val(grow.Cells(13).Value)
                        End If
                        ' Column 20 is written only for rows whose column 1 is zero or less; other
                        ' rows keep their stored discount.
                        If Val(grow.Cells(1).Value) <= 0 Then
                            grow.BeginEdit()
                            If PriceIncludeVat Then
                                ' With VAT-inclusive prices, column 9 less column 14 less column
                                ' 10, times the percentage: 100, 10 and 5 at 10% give 8.5. Without
                                ' VAT-inclusive prices, column 10 is not subtracted, which gives
                                ' 9.
                                grow.Cells(20).Value = Math.Round((Val(grow.Cells(9).Value) - Val(grow.Cells(14).Value) - Val(grow.Cells(10).Value)) * Val(dtCustomerDiscount.Rows(0)("Discount Percentage")) / 100, Utility.gintAmountRound)
                            Else
                                grow.Cells(20).Value = Math.Round((Val(grow.Cells(9).Value) - Val(grow.Cells(14).Value)) * Val(dtCustomerDiscount.Rows(0)("Discount Percentage")) / 100, Utility.gintAmountRound)
                            End If
                            grow.EndEdit()
                        End If
                    End If
                Else
                    ' Rows with no matching discount have column 20 reset to 0, and are edited
                    ' only if it is not already zero.
                    If Val(grow.Cells(20).Value.ToString) <> 0 Then
                        grow.BeginEdit()
                        grow.Cells(20).Value = 0
                        grow.EndEdit()
                    End If
                End If
            Next

            ' The result is the grid's column 25 total, read after column 20 has been updated on
            ' the rows.
            dblTotalCustomerDiscount = grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(25), AggregateFunction.Sum)

            grdSaleReturn.UpdateData()
            grdSaleReturn.Update()
            ' Commits the row edits in the bound table.
            DirectCast(grdSaleReturn.DataSource, DataTable).AcceptChanges()

            GetCustomerDiscountValue = dblTotalCustomerDiscount
        Catch ex As Exception
            ' After an error the message is shown and the function returns its default of 0.
            ShowErrorMessage(ex.Message)
        End Try

    End Function

#End Region
End Class
