' Resets the sale-and-return screen to a blank entry state and then sets which buttons and rights
' the current user gets. ReSetControls clears the invoice and holding keys, reloads the server
' date, zeroes the amount boxes using the configured decimal places, chooses the first focused
' control from configuration, and then calls ApplySecurity in New mode. ApplySecurity can turn any
' requested mode into View by calling itself once with View. It then enables buttons for the
' effective mode and reads per-control rights from mobjControlList, where a Nothing entry means
' the right is absent. Both methods pass any exception on to the caller.
Imports Utility.ModuleFunctions
Imports Utility.ModFunctions
Imports Utility.Utility
Imports DAL
#Region "Imports"
Imports System.Resources
Imports System.Collections.Specialized
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Imports Microsoft.Reporting.WinForms

#End Region

Partial Public Class frmSaleAndReturn : Inherits System.Windows.Forms.Form : Implements IGeneral
#Region " Variables & Constants "


#End Region

#Region " Controls "

#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Zeroing mintPkId and mintPkHoldingId means no saved or held invoice is loaded. Every amount
    ''' box is rebuilt from gintAmountRound so its format matches the totals.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Me.TabSaleAndReturn.TabPages.Remove(Me.TabPgSearch)
            mintPkId = 0
            mintPkHoldingId = 0
            mobjDTSaleItemsCopy = CType(Nothing, DataTable)
            txtPOSInvoiceNo.Text = ""
            txtPOSInvoiceNo.Tag = 0
            ' The date comes from the server rather than the local clock. The time picker copies
            ' it and is locked, so the user cannot edit the sale time.
            ServerDate = DAL.CBOCollectionDAL.GetServerDateTime()
            dtSaleDate.Value = ServerDate
            dtSaleTime.Value = dtSaleDate.Value
            dtSaleTime.Enabled = False

            ' The sales person is cleared for any setting other than the exact text "False",
            ' including a missing value. This happens only when no sales person is attached.
            If GetSystemConfigurationValue("IsClearSalesPerson") <> "False" AndAlso IsSalesPersonAttached = False Then
                txtEmployeeCode.EmployeeID = 0
                txtEmployeeCode.Text = ""
                txtEmployeeName.Text = ""
            End If

            ' Leaves room for six integer digits plus the quantity decimals; for example, a
            ' gintQtyRound of 3 gives a MaxLength of 9.
            txtProductQty.MaxLength = CInt(6 + gintQtyRound)
            ' Val turns a missing or non-numeric setting into 0, so only the value 2 selects
            ' weight barcodes and everything else falls back to standard barcodes.
            If Val(GetSystemConfigurationValue("Defualt_Scanning_Mode").ToString()) = 2 Then
                txtProductCode.ScanningMode = uiCtrlProductCode.BarCodeStyles.WeightBarCode
            Else
                txtProductCode.ScanningMode = uiCtrlProductCode.BarCodeStyles.StandardBarCode
            End If

            txtProductCode.Text = ""
            txtProductCode.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(False)
            ' The quantity defaults to one. With gintQtyRound = 2 the pattern "###,###,##0.00"
            ' shows "1.00"; with 0 the empty pattern shows "1".
            txtProductQty.Text = Format(System.Math.Round(Decimal.One, Utility.Utility.gintQtyRound), IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound)))
            txtCustomer.Text = ""
            txtCustomerName.Text = ""
            ' Runs the customer control's validation handler directly, with no event arguments,
            ' after its code and name have been blanked.
            txtCustomer.txtCustomerCode_Validating(txtCustomer, Nothing)
            ' With gintAmountRound = 2 the pattern becomes "###,###,##0.00" and zero shows as
            ' "0.00"; with 0 it shows "0".
            txtGrossTotal.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            txtCustomerDiscount.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            Dim blnIsDisabled As Boolean = False
            ' Only the flag in blnIsDisabled is used here. If the call sets it to True, the
            ' marketing discount box is ticked and locked; otherwise it stays unticked and
            ' editable.
            DAL.SaleAndReturnDAL.GetMarketingDiscountValue(gObjUserInfo.ShopInfo.ShopID, ServerDate, 0, blnIsDisabled)
            chkMarketDiscount.Checked = blnIsDisabled
            chkMarketDiscount.Enabled = Not blnIsDisabled
            txtMarketingDiscount.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            txtNetGrossTotal.Text = CStr(0)
            txtAdjustment.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            ' Reloads the sale items with an empty argument. This runs before VAT, net total, cash
            ' and balance are zeroed.
            GetSaleItems("")
            txtVAT.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            txtNetTotal.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            txtCash.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            txtBalance.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            txtComments.Text = ""
            txtCreditLimit.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            optCash.Checked = True
            ddlCreditCard.SelectedIndex = 0
            txtCurrentReceivale.Text = Format(System.Math.Round(Decimal.Zero, gintAmountRound), (IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
            ' The timer that drives the customer display runs only when IsCustomerDisplay converts
            ' to True. A value that cannot convert throws and is rethrown.
            If CType(GetSystemConfigurationValue("IsCustomerDisplay"), Boolean) = True Then
                Me.Timer1.Enabled = True
            Else
                Me.Timer1.Enabled = False
            End If
            ' FocusOnScreenLoad 0 tries the sales person first, then the customer (when
            ' Member_Module is on), then quantity or product code. Value 1 skips the sales person,
            ' value 2 goes straight to quantity or product code, and any other value leaves focus
            ' unchanged.
            Select Case Val(GetSystemConfigurationValue("FocusOnScreenLoad"))
                Case 0
                    If CType(GetSystemConfigurationValue("IsShowSalePerson"), Boolean) = True Then
                        Me.SelectNextControl(txtEmployeeCode, False, False, True, True)
                        txtEmployeeCode.Focus()
                        Me.ActiveControl = txtEmployeeCode.txtEmployeeCode
                    ElseIf CType(mobjConfigVariablesList.Item("Member_Module"), Boolean) = True Then
                        Me.SelectNextControl(txtCustomer, False, False, True, True)
                        txtCustomer.Focus()
                        Me.ActiveControl = Me.txtCustomer.txtCustomerCode
                    ElseIf GetSystemConfigurationValue("IsEnableQty") = 1 Then
                        Me.SelectNextControl(Me.txtProductQty, False, False, True, True)
                        Me.ActiveControl = txtProductQty
                        Me.txtProductQty.Focus()
                        Me.txtProductQty.SelectionStart = 0
                        Me.txtProductQty.SelectionLength = Me.txtProductQty.Text.Length
                    ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                        Me.SelectNextControl(Me.txtProductQty, True, False, True, True)
                        Me.ActiveControl = txtProductCode.txtProductCode
                        Me.txtProductCode.Focus()
                        Me.txtProductCode.txtProductCode.SelectionStart = 0
                    End If
                Case 1
                    If CType(mobjConfigVariablesList.Item("Member_Module"), Boolean) = True Then
                        Me.SelectNextControl(txtCustomer, False, False, True, True)
                        txtCustomer.Focus()
                        Me.ActiveControl = Me.txtCustomer.txtCustomerCode
                    ElseIf GetSystemConfigurationValue("IsEnableQty") = 1 Then
                        Me.SelectNextControl(Me.txtProductQty, False, False, True, True)
                        Me.ActiveControl = txtProductQty
                        Me.txtProductQty.Focus()
                        Me.txtProductQty.SelectionStart = 0
                        Me.txtProductQty.SelectionLength = Me.txtProductQty.Text.Length
                    ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                        Me.SelectNextControl(Me.txtProductQty, True, False, True, True)
                        Me.ActiveControl = txtProductCode.txtProductCode
                        Me.txtProductCode.Focus()
                        Me.txtProductCode.txtProductCode.SelectionStart = 0
                    End If
                Case 2
                    If GetSystemConfigurationValue("IsEnableQty") = 1 Then
                        Me.SelectNextControl(Me.txtProductQty, False, False, True, True)
                        Me.ActiveControl = Me.txtProductQty
                        Me.txtProductQty.Focus()
                        Me.txtProductQty.SelectionStart = 0
                        Me.txtProductQty.SelectionLength = Me.txtProductQty.Text.Length
                    ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                        Me.SelectNextControl(Me.txtProductQty, True, False, True, True)
                        Me.ActiveControl = Me.txtProductCode.txtProductCode
                        Me.txtProductCode.Focus()
                        Me.txtProductCode.txtProductCode.SelectionStart = 0
                    End If
            End Select


            ' Ends return mode and restores the button colour. Payment options are re-enabled, and
            ' the cash click handler is run so the cash layout applies.
            btnReturn.BackColor = Color.LightBlue
            mblnIsReturnON = False
            grpPaymentMode.Enabled = True
            optCash_Click(optCash, Nothing)

            txtSTRNo.txtSTRCode.Text = ""
            ' Scopes STR lookups to the logged-in shop.
            txtSTRNo.ShopID = gObjUserInfo.ShopInfo.ShopID
            chkCPDiscount.Checked = False

            ' Requests New mode, which ApplySecurity may still lower to View.
            ApplySecurity(EnumDataMode.New, "")
            Me.PictureBox1.Image = Nothing

            ' Shows the held-invoice count; for example, three rows in mobjDTSalesHoldings give "[
            ' 0 / 3]" after the caption. mobjDTSalesHoldings must already be set.
            grpInvoiceHolding.Text = mstrHoldingFrameCaption & "[ " & "0" & " / " & CStr(mobjDTSalesHoldings.Rows.Count) & "]"


        Catch ex As Exception
            Throw ex
        Finally
            ' Runs even when the reset fails, so the pole display is refreshed either way. The
            ' setting is compared as the text "True", and the OPOS or plain pole path is chosen by
            ' blnOPOSEnabledDisplay.
            If GetSystemConfigurationValue("IsCustomerDisplay") = True.ToString Then
                If blnOPOSEnabledDisplay Then
                    OPOSDisplay(PoleCustomerDisplay, 2)
                Else
                    PolDisplay(PoleCustomerDisplay, 2)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the limits on the requested mode before any button changes. When a limit applies and
    ''' the mode is not View, it recurses with View and exits. The View call cannot recurse again,
    ''' so the depth is at most one.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            ' The product type comes from the Version setting, decrypted with SymmetricEncryption.
            Dim strProductType As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            ' Or and And evaluate both sides. Primary and secondary groups are limited to View
            ' only when the decrypted product type is not Enterprise.
            If (gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Primary Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Secondry) _
                And strProductType <> EnumProductType.Enterprise Then
                If Mode <> EnumDataMode.View Then
                    ApplySecurity(EnumDataMode.View, "")
                    Exit Sub
                End If
            ElseIf gObjUserInfo.ShopInfo.shopGroup.ShopGroupID = 1 Then
                If Mode <> EnumDataMode.View Then
                    ApplySecurity(EnumDataMode.View, "")
                    Exit Sub
                End If
            ElseIf Utility.Utility.IsTrialVersion = True Then
                ' Trial installs read this shop's and POS code's sales through GetAll. At 50 or
                ' more rows the screen drops to View; 49 rows still allow New.
                Dim objDT As DataTable = SaleAndReturnDAL.GetAll(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, 0)
                If objDT.Rows.Count >= 50 Then
                    If Mode <> EnumDataMode.View Then
                        ApplySecurity(EnumDataMode.View, "")
                        Exit Sub
                    End If
                End If
            End If

            ' Checked after the earlier chain, so a Terminal POS is always limited to View,
            ' whatever its group or shop.
            If gObjUserInfo.POSType = "Terminal" AndAlso Mode <> EnumDataMode.View Then
                ApplySecurity(EnumDataMode.View, "")
                Exit Sub
            End If


            ' ModeStatus holds the effective mode after any downgrade, not necessarily the mode
            ' the caller asked for.
            ModeStatus = Mode

            ' Modes are matched by their names, which picks the same branch as comparing the enum
            ' values.
            If Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnLastInv.Enabled = False
                btnPrint.Enabled = True
                ' Print is allowed in View only when the btnPrint right exists in mobjControlList.
                If mobjControlList.Item("btnPrint") Is Nothing Then btnPrint.Enabled = False

                ' Navigation is set up as in Edit, so records can still be browsed while every
                ' editing button is off.
                SetNavigationButtons(EnumDataMode.Edit, "")
                btnHold.Enabled = False
                btnIHCancel.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.[New].ToString Then
                btnNew.Enabled = True
                ' Each right-controlled button is enabled only when its key is present in
                ' mobjControlList. Hold is allowed only in New mode.
                If mobjControlList.Item("btnSave") Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnPrint.Enabled = False
                btnLastInv.Enabled = True

                If mobjControlList.Item("btnHold") Is Nothing Then btnHold.Enabled = False Else btnHold.Enabled = True
                btnIHCancel.Enabled = False
                SetNavigationButtons(Mode, "")
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then btnUpdate.Enabled = False Else btnUpdate.Enabled = True
                If mobjControlList.Item("btnDelete") Is Nothing Then btnDelete.Enabled = False Else btnDelete.Enabled = True
                btnCancel.Enabled = False
                btnLastInv.Enabled = True
                btnPrint.Enabled = True
                If mobjControlList.Item("btnPrint") Is Nothing Then btnPrint.Enabled = False

                SetNavigationButtons(Mode, "")
                btnHold.Enabled = False
                btnIHCancel.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(Mode, "")
            End If
            ' The rights from here on apply in every mode, after the mode block has run.
            If mobjControlList.Item("btnSearchInvoice") Is Nothing Then btnSearchInvoice.Enabled = False Else btnSearchInvoice.Enabled = True

            ' For print button security is already applied but for direct settings
            If mobjControlList.Item("btnPrint") Is Nothing Then btnPrint.Enabled = False

            If mobjControlList.Item("txtNoofCopies") Is Nothing Then txtNoofCopies.Enabled = False Else txtNoofCopies.Enabled = True


            If mobjControlList.Item("CheckBox1") Is Nothing Then CheckBox1.Enabled = False Else CheckBox1.Enabled = True

            ' NpRescaning, ReturnRights, RestrictBelowCost and RestrictCreditLimit are form flags
            ' set True when their key exists and False otherwise, for other code to read.
            If mobjControlList.Item("NpRescaning") Is Nothing Then NpRescaning = False Else NpRescaning = True
            If mobjControlList.Item("txtComments") Is Nothing Then txtComments.Enabled = False Else txtComments.Enabled = True

            If mobjControlList.Item("btnReturn") Is Nothing Then
                ReturnRights = False
                btnReturn.Enabled = False
            Else
                ReturnRights = True
                btnReturn.Enabled = True
            End If
            If mobjControlList.Item("BelowCostSales") Is Nothing Then RestrictBelowCost = False Else RestrictBelowCost = True
            If mobjControlList.Item("EnforceCreditLimit") Is Nothing Then
                RestrictCreditLimit = False
            Else
                RestrictCreditLimit = True
            End If
            ' Only disables the date picker. Nothing here re-enables it, so it stays as it was
            ' when the right exists.
            If mobjControlList("dtSaleDate") Is Nothing Then dtSaleDate.Enabled = False

        Catch ex As Exception
            ' Rethrows so the caller sees the failure.
            Throw ex
        End Try

    End Sub

#End Region

End Class
