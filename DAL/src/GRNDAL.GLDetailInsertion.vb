' Posts the general-ledger voucher detail lines for a goods-received supplier invoice inside the
' caller's SQL transaction. The class's objIntegration object serves as a shared, reusable buffer:
' each entry is built by setting its account, debit, credit, comments and mode, then saved with
' funSaveVoucherDetail. The supplier account is credited first with the invoice total. Debits
' follow, either as one stock-value entry or per line item depending on a system configuration
' flag, and then separate sales tax and expense debits. Running debit and credit totals are
' compared at the end, and an imbalance raises an exception.
Imports Model
Imports SMSUtility
Partial Public Class GRNDAL
#Region "Function Detail Insertion"
    ''' <summary>
    ''' Function for Insert custom inventory data. 
    ''' </summary>
    ''' <param name="trans">Insert the transaction value</param>
    ''' <param name="objSI">Assign the value of Supplier Invoice</param>
    ''' <returns>Return is Detail inserted in database table or not</returns>
    ''' <remarks></remarks>
    Private Function funDetailInsertion(ByVal objSI As Model.SupplierInvoice, ByVal trans As SqlClient.SqlTransaction) As Boolean

        Dim j As Integer
        Dim GLAccID As Integer
        Dim GLStockValueAccID As Integer = 0
        Dim GLSalesTaxAccID As Integer
        Dim GLLoadingExpAccID As Integer
        Dim GLFreightExpAccID As Integer
        Dim GLOtherExpAccID As Integer
        Dim blnResult As Boolean
        Dim currentLineItemID As Integer = 0
        Dim ProductItemList As String = String.Empty
        ' Every amount saved below is added to one of these two totals, so the final check can
        ' compare debits with credits.
        Dim DebitUnbalanced As Double = 0.0
        Dim CreditUnbalanced As Double = 0.0
        Try
            'GetSystem GLAcc from System Configuration
            GLAccID = objIntegration.funGetSupplierID(trans, objSI.supplier_id)
            GLSalesTaxAccID = CInt(Utility.Utility.GetSystemConfigurationValue("gl_acc_sales_tax_deducted"))
            GLLoadingExpAccID = CInt(Utility.Utility.GetSystemConfigurationValue("gl_acc_loading_expense"))
            GLFreightExpAccID = CInt(Utility.Utility.GetSystemConfigurationValue("gl_acc_freight_expense"))
            GLOtherExpAccID = CInt(Utility.Utility.GetSystemConfigurationValue("gl_acc_other_expense"))
            ' CInt on the other configuration values throws on non-numeric text, while Val here
            ' turns such text into 0, which the stock value check further down then reports as
            ' invalid.
            GLStockValueAccID = Val(Utility.Utility.GetSystemConfigurationValue("gl_acc_stock_value_account"))

            ' A missing supplier account stops the method before anything is saved: the user sees
            ' a message box and False is returned.
            If GLAccID <= 0 Then
                MsgBox("GL Supplier Account is invalid", MsgBoxStyle.Information)
                funDetailInsertion = False

                Exit Function
            End If
            ' objIntegration keeps its field values between saves, so each entry resets dtlCode,
            ' dr_Amount, cr_Amount, Comments and Mode before calling funSaveVoucherDetail.
            objIntegration.dtlCode = GLAccID
            objIntegration.dr_Amount = 0
            objIntegration.cr_Amount = objSI.total_amount
            objIntegration.Comments = "GRN Entry"
            ' In this credit entry the GRN comment comes right after the prefix, while the later
            ' entries append it last. Bill number and GRN comment have single quotes doubled, but
            ' batch and invoice numbers are appended as they are.
            If objSI.GRN_Comment.Trim.Length > 0 Then
                objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
            End If
            If objSI.bill_no.Trim.Length > 0 Then
                objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
            End If
            If objSI.batch_no.ToString.Trim.Length > 0 Then
                objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
            End If
            If objSI.invoice_no.ToString.Trim.Length > 0 Then
                objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
            End If
            objIntegration.Mode = "Save"
            ' This supplier credit is the only credit in the voucher, because every later entry
            ' sets cr_Amount to 0, so CreditUnbalanced equals total_amount from here on.
            CreditUnbalanced += objIntegration.cr_Amount

            ' On a False result the remaining entries are not saved, and nothing here undoes the
            ' rows already written through trans.
            blnResult = objIntegration.funSaveVoucherDetail(trans)
            If blnResult = False Then
                funDetailInsertion = False
                Exit Function
            End If

            ' Only the configuration text "False" selects the single stock-value debit; any other
            ' value falls through to the per-line-item debits.
            If Utility.Utility.GetSystemConfigurationValue("line_item_wise_integrated") = "False" Then
                ' The stock value account is checked only on this path, since the per-line-item
                ' path debits the accounts mapped to each line item instead.
                If GLStockValueAccID <= 0 Then
                    MsgBox("GL Stock Value Account is invalid", MsgBoxStyle.Information)

                    funDetailInsertion = False
                    Exit Function
                End If

                Dim StockValue As Double = objIntegration.funGetStockValue(trans, objSI.batch_no) + Val(objSI.adjustment_amount)
                objIntegration.dtlCode = GLStockValueAccID
                ' The stock debit is the total minus the amounts that receive their own debit
                ' entries after GoToLabel, which keeps the voucher balanced. For example, a total
                ' of 1000 with sales tax 100, freight 20, loading 10 and other 0 gives 870 here,
                ' and 100, 10 and 20 are then debited separately, making 1000 in all.
                objIntegration.dr_Amount = objSI.total_amount
                ' This uses the same formula as salesTax1 after GoToLabel, and both act only when
                ' the value is above zero, so the amount removed here is the amount debited there.
                Dim salesTax As Double = objIntegration.funGetSalesTax(trans, objSI.batch_no) + Val(objSI.sales_tax)

                If salesTax > 0 Then
                    objIntegration.dr_Amount = objIntegration.dr_Amount - salesTax
                End If
                ' Each expense is subtracted under the same <> 0 test that later posts it, so
                ' negative values are treated alike on both sides.
                If objSI.FreightExp <> 0 Then
                    objIntegration.dr_Amount = objIntegration.dr_Amount - objSI.FreightExp
                End If

                If objSI.LoadingExp <> 0 Then
                    objIntegration.dr_Amount = objIntegration.dr_Amount - objSI.LoadingExp
                End If

                If objSI.OtherExp <> 0 Then
                    objIntegration.dr_Amount = objIntegration.dr_Amount - objSI.OtherExp
                End If
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "GRN Entry"
                If objSI.bill_no.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                End If
                If objSI.batch_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
                End If
                If objSI.invoice_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
                End If
                If objSI.GRN_Comment.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
                End If
                objIntegration.Mode = "Save"
                DebitUnbalanced += objIntegration.dr_Amount
                blnResult = objIntegration.funSaveVoucherDetail(trans)

                If blnResult = True Then
                    ' Skips the per-line-item debits and jumps straight to the sales tax and
                    ' expense entries, which both paths share.
                    GoTo GoToLabel
                Else
                    funDetailInsertion = False
                    Exit Function
                End If
            End If

            'in case of line item wise integrate

            Dim catCode As Integer = 0
            Dim KProduct As Integer = 0

            j = 0

            ' This first pass checks that every inventory item's line item maps to a GL account
            ' before any debit is raised. A failure returns False after the supplier credit has
            ' already been saved through trans. The codes are gathered into a comma-separated
            ' string that starts with a comma.
            For Each objProInv As Model.ProductionInventory In objSI.lstProInventory
                catCode = GetLineItem(trans, objProInv.Product_Item_ID)
                If Val(LItemMapping(trans, catCode)) <= 0 Then
                    MsgBox("Line Item '" + GetLItemName(trans, catCode) + "' is not mapped", MsgBoxStyle.Information)
                    funDetailInsertion = False
                    Exit Function
                End If

                ProductItemList += "," + catCode.ToString

            Next
            ' Drops the leading comma by keeping all but the first character. This relies on
            ' lstProInventory having at least one entry.
            ProductItemList = Microsoft.VisualBasic.Right(ProductItemList, Microsoft.VisualBasic.Len(ProductItemList) - 1)
            Dim ProductItemArr() As String = Split(ProductItemList, ",")
            ' Removes duplicate codes while keeping first-seen order, so that ",5,3,5" yields 5
            ' then 3 and each line item gets exactly one debit entry.
            Dim LItemArrayList As New ArrayList
            Dim kCnt As Integer
            For kCnt = 0 To ProductItemArr.Length - 1
                If Not LItemArrayList.Contains(ProductItemArr(kCnt).Trim) Then
                    LItemArrayList.Add(ProductItemArr(kCnt).Trim)
                End If
            Next

            Dim FinalLItemArr(LItemArrayList.Count - 1) As String
            LItemArrayList.CopyTo(FinalLItemArr)
            Dim UnitPrice As Double
            Dim j1 As Integer
            'Raising Debit Voucher against Stock Value Account (Inventory Account)
            For j1 = 0 To FinalLItemArr.Length - 1

                ' The string code is converted to Integer here so it can be compared with the
                ' catCode returned by GetLineItem below.
                currentLineItemID = FinalLItemArr(j1)
                UnitPrice = 0

                ' Scans every inventory item again, summing the net value of those whose line item
                ' matches the current one.
                For Each objProInv As Model.ProductionInventory In objSI.lstProInventory

                    catCode = GetLineItem(trans, objProInv.Product_Item_ID)


                    If catCode = currentLineItemID Then
                        ' Net value is the paid quantity times the gross price, less discount and
                        ' sales tax. For example, quantity 10, sampling 1, scheme 1, price 50,
                        ' discount 20 and tax 30 gives (10 - 2) * 50 - 50 = 350.
                        UnitPrice += ((objProInv.transfer_quantity - (objProInv.Product_Sampling + objProInv.Product_scheme)) * objProInv.Gross_Unit_Price) - (objProInv.Product_Discount_amount + objProInv.Sale_Tax)
                    End If
                    ' These fields are rewritten on every pass but saved only after the loop,
                    ' where dr_Amount is assigned again, so what carries through is the mapped
                    ' account, the zero credit and the comments.
                    objIntegration.dtlCode = Val(LItemMapping(trans, currentLineItemID))
                    objIntegration.dr_Amount = UnitPrice

                    objIntegration.cr_Amount = 0

                    objIntegration.Comments = "GRN Entry"
                    If objSI.bill_no.Trim.Length > 0 Then
                        objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                    End If
                    If objSI.batch_no.ToString.Trim.Length > 0 Then
                        objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
                    End If
                    If objSI.invoice_no.ToString.Trim.Length > 0 Then
                        objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
                    End If
                    If objSI.GRN_Comment.Trim.Length > 0 Then
                        objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
                    End If
                    objIntegration.Mode = "Save"


                Next
                ' The invoice adjustment amount is added only to the first line item's debit, so
                ' it is posted once however many line items there are.
                If j1 = 0 Then
                    objIntegration.dr_Amount = UnitPrice + objSI.adjustment_amount
                Else
                    objIntegration.dr_Amount = UnitPrice
                End If
                ' On this path the debits total the line-item sums plus the adjustment, and must
                ' still match total_amount once tax and expenses are added below.
                DebitUnbalanced += objIntegration.dr_Amount
                blnResult = objIntegration.funSaveVoucherDetail(trans)

                If blnResult = False Then
                    funDetailInsertion = False
                    Exit Function
                End If
            Next
' Both debit paths meet here to post the sales tax and expense entries.
GoToLabel:

            ' The sales tax is fetched again for the batch and, when positive, debited in full to
            ' the configured sales tax account.
            Dim salesTax1 As Double = objIntegration.funGetSalesTax(trans, objSI.batch_no) + Val(objSI.sales_tax)

            If salesTax1 > 0 Then
                objIntegration.dtlCode = GLSalesTaxAccID
                objIntegration.dr_Amount = salesTax1
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Sale Tax against GRN"
                If objSI.bill_no.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                End If
                If objSI.batch_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
                End If
                If objSI.invoice_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
                End If
                If objSI.GRN_Comment.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
                End If
                objIntegration.Mode = "Save"
                DebitUnbalanced += objIntegration.dr_Amount
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    funDetailInsertion = False
                    Exit Function
                End If
            End If

            ' Loading expense gets its own debit to the configured account whenever it is
            ' non-zero, matching the amount subtracted from the stock debit on the single-entry
            ' path.
            If objSI.LoadingExp <> 0 Then
                objIntegration.dtlCode = GLLoadingExpAccID
                objIntegration.dr_Amount = objSI.LoadingExp
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Loading Expense against GRN"
                If objSI.bill_no.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                End If
                If objSI.batch_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
                End If
                If objSI.invoice_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
                End If
                If objSI.GRN_Comment.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
                End If
                objIntegration.Mode = "Save"

                DebitUnbalanced += objIntegration.dr_Amount
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    funDetailInsertion = False
                    Exit Function
                End If
            End If

            ' Freight expense follows the same pattern as loading, debiting its configured account
            ' only when the amount is non-zero.
            If objSI.FreightExp <> 0 Then
                objIntegration.dtlCode = GLFreightExpAccID
                objIntegration.dr_Amount = objSI.FreightExp
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Freight Expense against GRN"
                If objSI.bill_no.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                End If
                If objSI.batch_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
                End If
                If objSI.invoice_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
                End If
                If objSI.GRN_Comment.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
                End If
                objIntegration.Mode = "Save"

                DebitUnbalanced += objIntegration.dr_Amount
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    funDetailInsertion = False
                    Exit Function
                End If
            End If

            ' Other expense is the last debit, and like the two before it, it is posted only when
            ' non-zero and added to the running debit total.
            If objSI.OtherExp <> 0 Then
                objIntegration.dtlCode = GLOtherExpAccID
                objIntegration.dr_Amount = objSI.OtherExp
                objIntegration.cr_Amount = 0
                objIntegration.Comments = "Other Expense against GRN"
                If objSI.bill_no.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Bill No:" & objSI.bill_no.Trim.Replace("'", "''") & ""
                End If
                If objSI.batch_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Batch No:" & objSI.batch_no.ToString
                End If
                If objSI.invoice_no.ToString.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments & ", Invoice No:" & objSI.invoice_no.ToString
                End If
                If objSI.GRN_Comment.Trim.Length > 0 Then
                    objIntegration.Comments = objIntegration.Comments + "," + objSI.GRN_Comment.Trim.Replace("'", "''")
                End If
                objIntegration.Mode = "Save"
                DebitUnbalanced += objIntegration.dr_Amount
                blnResult = objIntegration.funSaveVoucherDetail(trans)
                If blnResult = False Then
                    funDetailInsertion = False
                    Exit Function
                End If
            End If

            ' Both totals are rounded to gintAmountRound decimal places, so floating-point residue
            ' from the many subtractions is not counted as an imbalance. Entries already saved
            ' through trans remain there when the exception is thrown.
            If Math.Round(DebitUnbalanced, Utility.Utility.gintAmountRound) <> Math.Round(CreditUnbalanced, Utility.Utility.gintAmountRound) Then
                funDetailInsertion = False
                Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
            Else
                funDetailInsertion = True
            End If
        Catch ex As Exception
            ' Every exception, including the imbalance one, reaches the caller; this method
            ' neither commits nor rolls back trans.
            Throw ex
        End Try
    End Function
#End Region

End Class
