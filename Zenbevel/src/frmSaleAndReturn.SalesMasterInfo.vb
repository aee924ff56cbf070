' Loads one sales master row into the sale-and-return form's header: the invoice id, the sale date
' and time, the salesperson, the customer and their discount, the totals and the payment mode. It
' then calls GetSaleItems with the same Condition. Condition selects the mode. "For Holding" also
' stores the invoice number in mintPkHoldingId. An empty string shows the invoice number and
' rebuilds the payment controls. Any other value skips both of those steps. The work relies on
' form-level state: mintPkId, the customer and employee controls, gintAmountRound for amount
' formatting, and cached tables in gObjMyAppHashTable.
Imports System.Data.SqlClient
Imports DAL.SaleAndReturnDAL
Imports DAL.DALHelper
Imports DAL.SchemeDAL
Imports Utility.Utility
Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region "Common Functions"

    ' Name          : ShowSalesMasterInfo
    ' Description   : Shows Sales Master Information
    ' Arguments     : objSaleInfoRow, Condition
    ' Return type   : Nothing 
    Private Sub ShowSalesMasterInfo(ByRef objSaleInfoRow As DataRow, _
                                    Optional ByVal Condition As String = "")
        Try
            ' A Nothing row does nothing at all, and GetSaleItems is not called either.
            If IsNothing(objSaleInfoRow) = False Then

                If Condition = "For Holding" Then
                    ' "Invoice #" is used as an integer id, and CInt throws on DBNull.
                    mintPkHoldingId = CInt(objSaleInfoRow("Invoice #"))
                End If

                If Condition = "" Then
                    Me.txtPOSInvoiceNo.Text = CStr(objSaleInfoRow("Invoice #"))
                End If

                ' mintPkId is set in every mode, so code that reads it later sees this invoice
                ' whether or not it was loaded as a holding.
                mintPkId = CInt(objSaleInfoRow("Invoice #"))

                Me.dtSaleDate.Value = CDate(objSaleInfoRow("Sale Date")).Date
                ' Date and time are split across two pickers from the same value, set by value (Mono's
                ' picker parses Text only in its own format); the time picker shows only the time.
                Me.dtSaleTime.Value = CDate(objSaleInfoRow("Sale Date"))

                Me.txtEmployeeCode.Text = "" & objSaleInfoRow("Sale Person Code")
                Me.txtEmployeeName.Text = "" & objSaleInfoRow("Sale Person Name")
                Me.txtCustomer.Text = "" & objSaleInfoRow("Customer Code")
                Me.txtCustomerName.Text = "" & objSaleInfoRow("Customer Name")
                ' Val of an empty string returns 0, so a missing customer or shop ID becomes 0.
                Me.txtCustomer.CustomerID = Val("" & objSaleInfoRow("Customer ID"))
                Me.txtCustomer.CustomerName = "" & objSaleInfoRow("Customer Name")
                Me.txtCustomer.SelectedCustomerShopID = Val("" & objSaleInfoRow("Customer Shop ID"))
                Me.txtEmployeeCode.Text = "" & objSaleInfoRow("Sale Person Code")
                Me.txtEmployeeName.Text = "" & objSaleInfoRow("Sale Person Name")
                Me.txtEmployeeCode.EmployeeID = Val("" & objSaleInfoRow("Sale Person ID"))
                Me.txtEmployeeCode.EmployeeName = "" & objSaleInfoRow("Sale Person Name")

                Dim myview As DataView
                ' Filters the cached discount profile table by customer ID, compared as a quoted
                ' string. For example, CustomerID 17 gives the filter "[Customer ID]='17'".
                myview = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DiscountProfileDetails.ToString()), DataTable), "[Customer ID]='" & txtCustomer.CustomerID & "'", "")
                ' Condition when shop has don't specific customer code 
                ' and customer code not include in discount profile
                If myview.Count > 0 Then
                    ' Takes the first matching row's percentage, rounded to gintAmountRound
                    ' places. With no match, the percentage falls back to 0.
                    txtCustomer.DiscountPercentage = Math.Round(Val("" & myview(0)("Discount Percentage")), gintAmountRound)
                Else
                    txtCustomer.DiscountPercentage = CType(Math.Round(0D, gintAmountRound), Double)
                End If

                ' The pattern adds gintAmountRound zero decimals. At 2, the pattern is
                ' "###,###,##0.00" and 1234.567 shows as "1,234.57". At 0, the pattern is
                ' "###,###,##0" and 1234.56 shows as "1,235".
                Me.txtCustomerDiscount.Text = Format(Math.Round(Val("" & objSaleInfoRow("Customer Discount")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                Me.txtMarketingDiscount.Text = Format(Math.Round(Val("" & objSaleInfoRow("Marketing Discount Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                ' The marketing discount box is ticked only when the stored total is nonzero.
                Me.chkMarketDiscount.Checked = CBool(IIf(Val("" & objSaleInfoRow("Marketing Discount Total")) = 0, False, True))
                Me.txtAdjustment.Text = Format(Math.Round(Val("" & objSaleInfoRow("Adjustment Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                Me.txtVAT.Text = Format(Math.Round(Val("" & objSaleInfoRow("VAT")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                Me.txtNetTotal.Text = Format(Math.Round(Val("" & objSaleInfoRow("Net Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                Me.txtComments.Text = "" & objSaleInfoRow("Comments")
                ' An empty or DBNull Invoice Type leaves the box unchecked. Any other value goes
                ' through CBool, so it must convert to Boolean or the call throws.
                Me.chkCPDiscount.Checked = CBool(IIf(("" & objSaleInfoRow("Invoice Type").ToString()) = "", False, objSaleInfoRow("Invoice Type")))

                'Showing Payment Type and Credit Card Name
                Me.ddlCreditCard.SelectedValue = 0
                ' Only the default mode rebuilds payment controls. Other modes keep the current
                ' option buttons, with the card list already reset to 0 above.
                If Condition = "" Then
                    Me.grpPaymentMode.Enabled = True

                    ' Cash sale: there is no credit card ID, and the credit-sale flag is either
                    ' DBNull or false.
                    If (IsDBNull(objSaleInfoRow("Credit Card ID")) And Not ((Not IsDBNull(objSaleInfoRow("Is Credit Sale"))) AndAlso CBool(objSaleInfoRow("Is Credit Sale")))) Then
                        Me.optCash.Checked = True
                        Me.txtCash.Text = Format(Math.Round(Val(objSaleInfoRow("Customer Cash").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        Me.txtBalance.Text = Format(Math.Round(Val(objSaleInfoRow("Customer Balance").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    Else
                        ' A positive card ID with a null or false mix flag is a pure card sale.
                        ' GoTo Skip then bypasses the credit and mixed checks below.
                        If Val("" & objSaleInfoRow("Credit Card ID")) > 0 Then
                            If IsDBNull(objSaleInfoRow("Is mix Sale")) OrElse CBool(objSaleInfoRow("Is mix Sale")) = False Then
                                Me.optCreditCard.Checked = True
                                Me.ddlCreditCard.SelectedValue = objSaleInfoRow("Credit Card ID")
                                Me.txtCash.Text = Format(Math.Round(Val(objSaleInfoRow("Customer Cash").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                                Me.txtBalance.Text = Format(Math.Round(Val(objSaleInfoRow("Customer Balance").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                                Me.txtCash.Enabled = False
                                GoTo Skip
                            End If
                        End If

                        ' This is reached when a card ID exists but is not positive, when the sale
                        ' is mixed, or when there is no card ID but the credit flag is set. Credit
                        ' is tested before mixed, so a row flagged as both shows as credit.
                        If (Not IsDBNull(objSaleInfoRow("Is Credit Sale")) AndAlso CBool(objSaleInfoRow("Is Credit Sale"))) Then
                            Me.optCredit.Checked = True
                            Me.txtCash.Text = Format(Math.Round(Val(objSaleInfoRow("Customer Cash").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                            Me.txtBalance.Text = Format(Math.Round(Val(objSaleInfoRow("Customer Balance").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                            Me.txtCash.Enabled = False
                        ElseIf (Not IsDBNull(objSaleInfoRow("Is mix Sale")) AndAlso CBool(objSaleInfoRow("Is mix Sale"))) Then
                            ' For a mixed sale, the cash box shows "Cash Amount" and the balance
                            ' box shows "Card Amount". The payment group is disabled so the mode
                            ' cannot be changed.
                            Me.optCashCredit.Checked = True
                            Me.ddlCreditCard.SelectedValue = objSaleInfoRow("Credit Card ID")
                            Me.txtCash.Text = Format(Math.Round(Val(objSaleInfoRow("Cash Amount").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                            Me.txtBalance.Text = Format(Math.Round(Val(objSaleInfoRow("Card Amount").ToString()), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                            Me.grpPaymentMode.Enabled = False
                            ' Relabels lblCash from the AppControl table. The column is picked by
                            ' gstrSystemLanguage, and the label keeps its text when no row
                            ' matches.
                            Dim objLanguageView As Object
                            'Showing Language Based Payment Mode
                            objLanguageView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AppControl.ToString()), DataTable), _
                                                                "[Form Name] = '" & Me.Name & "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblCash.Name & "'", "")
                            If objLanguageView.Count > 0 Then
                                Me.lblCash.Text = objLanguageView.Item(0).Item(objLanguageView.Table.Columns(gstrSystemLanguage).ColumnName)
                            End If

                            ' lblBalance takes the text stored for the control name lblCreditCard,
                            ' matching its mixed-sale use as the card amount.
                            objLanguageView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AppControl.ToString()), DataTable), _
                                                                "[Form Name] = '" & Me.Name & "' AND [Control Type] = 'Label' AND [Control Name] = 'lblCreditCard'", "")
                            If objLanguageView.Count > 0 Then
                                Me.lblBalance.Text = objLanguageView.Item(0).Item(objLanguageView.Table.Columns(gstrSystemLanguage).ColumnName)
                            End If
                        End If
                    End If

                End If

Skip:
                ' With a customer code present, the code moves from the outer text into the
                ' control's inner txtCustomerCode box. Focus then passes through txtCustomer
                ' before landing on txtProductCode.
                If Me.txtCustomer.Text.Length > 0 Then
                    Dim strCustomer As String
                    strCustomer = Me.txtCustomer.Text
                    Me.txtCustomer.Text = String.Empty
                    Me.txtCustomer.txtCustomerCode.Text = strCustomer
                    Me.txtCustomer.Focus()
                    Me.txtProductCode.Focus()

                    ' Current receivable is fetched from the DAL by shop ID and customer ID.
                    ' Commas are stripped before CInt.
                    Me.txtCurrentReceivale.Text = Format(Math.Round(Val(DAL.SaleAndReturnDAL.GetCustomerCurrentOutStanding(gObjUserInfo.ShopInfo.ShopID, CInt(Me.txtCustomer.CustomerID.ToString().Replace(",", "")))), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    Me.txtCreditLimit.Text = Format(Math.Round(Val(Me.txtCustomer.CustomerCreditLimit.ToString().Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))

                    ' Codes over 13 characters are cut to their first 13 only when the
                    ' IsMembershipSecurity setting is "True". For example, a 15-character code
                    ' keeps characters 1-13.
                    If Len(Me.txtCustomer.txtCustomerCode.Text) > 13 Then
                        If IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True Then
                            Me.txtCustomer.txtCustomerCode.Text = Microsoft.VisualBasic.Left(Me.txtCustomer.txtCustomerCode.Text, 13)
                            Me.txtCustomer.Text = Microsoft.VisualBasic.Left(Me.txtCustomer.txtCustomerCode.Text, 13)
                        End If

                    End If

                End If


                ' Items load last, after the header and customer are set. This runs with the same
                ' Condition on both the normal path and the GoTo Skip path.
                Call GetSaleItems(Condition)

            End If


        Catch ex As Exception
            ' Any error here goes to the caller with no handling.
            Throw ex
        End Try
    End Sub

#End Region

End Class
