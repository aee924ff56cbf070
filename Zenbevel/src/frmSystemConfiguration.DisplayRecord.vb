' Fills the system configuration form's controls from stored settings. Most values arrive as
' strings from Utility.GetSystemConfigurationValue and are turned into checkbox states, combo
' selections or text. Membership fees, card expiry and the signature image come instead from a
' copy of the cached system configuration table in gObjMyAppHashTable. The method also reads
' cached stock and location tables and calls SystemConfigurationDAL for product codes, GL account
' codes and the barcode grid. Decrypted version and GL integration values decide which controls
' stay enabled, and two checkbox handlers are detached first so that loading values does not run
' them.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports DAL
Imports Utility
Imports System.Drawing
Imports System.Collections.ObjectModel
Imports System.Math
Imports Microsoft.SqlServer.Management.Smo
Imports System.IO
Imports System.Security.Cryptography
Imports System.configuration
Imports System.Data.SqlServerCe
Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Form's Controls Functions"
    ''' <summary>
    ''' Runs top to bottom in one pass, with a later step sometimes overriding an earlier one. The
    ''' GL controls' Enabled state is set by the version check and then set again by the GL
    ''' integration check, so the order of the final blocks matters.
    ''' </summary>
    Private Sub DisplayRecord()
        Dim DtSysConfig As DataTable
        Dim DtAllCongifRec As DataTable
        Dim DtLocation As DataTable
        Dim DtStck As DataTable

        ' Detaching these handlers before chkMultiCustomerDisc and ChkPOS_BasedLineItem are
        ' assigned near the end keeps those assignments from running their CheckStateChanged code.
        ' RemoveHandler does nothing if the handler was not attached.
        RemoveHandler chkMultiCustomerDisc.CheckStateChanged, New EventHandler(AddressOf chkMultiCustomerDisc_CheckStateChanged)
        RemoveHandler ChkPOS_BasedLineItem.CheckStateChanged, New EventHandler(AddressOf ChkPOS_BasedLineItem_CheckStateChanged)

        ' Copy gives this method its own table, so reading rows here never touches the shared
        ' cached instance. DirectCast throws if the cached entry is not a DataTable.
        DtSysConfig = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.SystemConfiguration.ToString), DataTable).Copy()
        'display record 

        txtName.Text = Utility.GetSystemConfigurationValue("Invoice_Company_Name")
        txtLabelComapny.Text = Utility.GetSystemConfigurationValue("Label_Company_Name")
        txtAddress.Text = Utility.GetSystemConfigurationValue("Company_Address")
        txtStaticIP.Text = Utility.GetSystemConfigurationValue("StaticIP")
        txtCurrency.Text = Utility.GetSystemConfigurationValue("currencyConFeator")
        txtProductNoLength.Text = Utility.GetSystemConfigurationValue("product_code_length")
        ' This idiom recurs throughout the method. Any value other than exactly "False", including
        ' an empty string, yields 1, which Checked converts to True. The lines that compare to
        ' "True" instead default to unchecked.
        chkProductCodeOnly.Checked = IIf(Utility.GetSystemConfigurationValue("product_code_only") = "False", 0, 1)
        chkVariableLength.Checked = IIf(Utility.GetSystemConfigurationValue("variable_length_code") = "False", 0, 1)
        ' CheckedChanged fires only when the value actually changes. Calling the handler directly
        ' makes its dependent UI update run even when the stored value matches the current state.
        chkVariableLength_CheckedChanged(chkVariableLength, Nothing)
        ' Val returns 0 for empty or non-numeric text, so a missing setting selects value 0 rather
        ' than throwing inside CInt.
        ddlProductCodeDataType.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("product_code_datatype")))
        chkDispPrdName.Checked = IIf(Utility.GetSystemConfigurationValue("Product_Detail") = "False", 0, 1)
        chkEnableBatch.Checked = IIf(Utility.GetSystemConfigurationValue("EnableBatchOnSale") = "False", 0, 1)
        chkEnableWarehouse.Checked = IIf(Utility.GetSystemConfigurationValue("EnableWarehouseManagement") = "False", 0, 1)
        chkDataLogEntery.Checked = IIf(Utility.GetSystemConfigurationValue("DataLogEntery") = "False", 0, 1)
        txtLogicalShopName.Text = Utility.GetSystemConfigurationValue("LogicalShopName")
        ' The logical shop name is editable only while warehouse management is checked, as loaded
        ' on the line above.
        txtLogicalShopName.Enabled = chkEnableWarehouse.Checked
        chkShowMsgOnUpdate.Checked = IIf(Utility.GetSystemConfigurationValue("ShowUpdateMessege") = "False", False, True)

        ' An empty or "0" setting leaves ddlDecimalValue at whatever index it already has. Because
        ' Or does not short-circuit, the setting is fetched twice here.
        If Not ((Utility.GetSystemConfigurationValue("isEnableDecimalPoint") = "") Or (Utility.GetSystemConfigurationValue("isEnableDecimalPoint") = "0")) Then
            ' Indices above 4 are clamped to 4. For example, "6" selects index 4 and "2" selects
            ' index 2; appending "" turns Nothing into an empty string before Val sees it.
            If Val(Utility.GetSystemConfigurationValue("isEnableDecimalPoint") & "") > 4 Then
                ddlDecimalValue.SelectedIndex = 4
            Else
                ddlDecimalValue.SelectedIndex = Val(Utility.GetSystemConfigurationValue("isEnableDecimalPoint") & "")
            End If

        End If
        ' Same clamp as the decimal point setting, applied to ddlDecimalQty. CDbl throws on text
        ' that is not numeric, whereas Val above would return 0.
        If Not ((Utility.GetSystemConfigurationValue("Rounding_Factor") = "") Or (Utility.GetSystemConfigurationValue("Rounding_Factor") = "0")) Then

            If CDbl(Utility.GetSystemConfigurationValue("Rounding_Factor")) > 4 Then
                ddlDecimalQty.SelectedIndex = 4
            Else
                ' The string is converted implicitly to an Integer index, so "3" selects the
                ' fourth entry.
                ddlDecimalQty.SelectedIndex = Utility.GetSystemConfigurationValue("Rounding_Factor")
            End If
        End If

        chkEnablePriceVAT.Checked = IIf(Utility.GetSystemConfigurationValue("isEnablePriceIncludesVAT") = "False", 0, 1)
        chkOtherCode.Checked = IIf(Utility.GetSystemConfigurationValue("IsEnableOtherProductCode") = "False", 0, 1)

        txtProdVar1.Text = Utility.GetSystemConfigurationValue("Age Group")
        txtProdVar2.Text = Utility.GetSystemConfigurationValue("Packaging Type")
        txtProdVar3.Text = Utility.GetSystemConfigurationValue("Life Type")
        txtProdVar4.Text = Utility.GetSystemConfigurationValue("Product Gender")
        txtProdVar5.Text = Utility.GetSystemConfigurationValue("Value Addition")
        txtMailServer.Text = Utility.GetSystemConfigurationValue("Pop3Server")
        txtEmail.Text = Utility.GetSystemConfigurationValue("EMailFromAddress")
        txtUserName.Text = Utility.GetSystemConfigurationValue("MailServerUser")
        txtPassword.Text = Utility.GetSystemConfigurationValue("MailServerPassword")
        ' Unlike the "False" comparisons, SSL stays unchecked unless the stored value is exactly
        ' "True".
        chkSSL.Checked = IIf(Utility.GetSystemConfigurationValue("MailServerSSL") = "True", 1, 0)

        ' ToUpper makes the comparison case-insensitive, so "true" and "TRUE" both check the box.
        chkShowSaveConfirmMessage.Checked = IIf(Utility.GetSystemConfigurationValue("ShowSaveConfirmMessage").ToString.ToUpper = "TRUE", True, False)
        txtTouchScreenNotes.Text = Utility.GetSystemConfigurationValue("TouchScreenNotes").ToString()
        cmbWelcomeScreen.SelectedValue = Utility.GetSystemConfigurationValue("WelcomeScreen")
        ddlDiscountMode.Text = Utility.GetSystemConfigurationValue("ProductDiscountMode")
        ' The setting key is taken from the checkbox's Tag, so the Tag must hold the exact key
        ' name.
        chkAllowGRNPosting.Checked = IIf(Utility.GetSystemConfigurationValue(chkAllowGRNPosting.Tag.ToString) = "True", 1, 0)

        chkByPassAttributeCollection.Checked = IIf(Utility.GetSystemConfigurationValue("ByPassAttributeCollection") = "False", 0, 1)

       
        ' Block_Adjustment is loaded only when the decrypted Version equals "3". Otherwise
        ' chkBlockAdjustment keeps whatever state it already had.
        If (SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "3") Then

            chkBlockAdjustment.Checked = IIf(Utility.GetSystemConfigurationValue("Block_Adjustment") = "True", 1, 0)
        End If
       
        txtHONumber.Text = Utility.GetSystemConfigurationValue("HO_Number")
        txtSaleMessage.Text = Utility.GetSystemConfigurationValue("Sale_Message")
        chkSalesPersonRequire.Checked = IIf(Utility.GetSystemConfigurationValue("SalesPersonRequire").ToString = "True", 1, 0)
        chkRestrictCostSales.Checked = IIf(Utility.GetSystemConfigurationValue("RestrictBelowCostSales").ToString = "True", 1, 0)
        ddlSTRPrint.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("STR_Print_Option")))
        chkAllowNewSTR.Checked = IIf(Utility.GetSystemConfigurationValue("AllowNewSTRInAdjustment") = "False", 0, 1)
        chkShowDispatch.Checked = IIf(Utility.GetSystemConfigurationValue("IsEnableDispatchdetails") = "False", 0, 1)
        ddlProductHelp.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("Product_Help_Option")))

        chkPrinterFriendly.Checked = IIf(Utility.GetSystemConfigurationValue("PrinterFriendlyGrid") = "False", 0, 1)
        chkDuplicateEntry.Checked = IIf(Utility.GetSystemConfigurationValue("IsShowMessageonduplicateEntry") = "False", 0, 1)

        ' An empty value becomes False; any other value is passed to CBool, so "True" or "False"
        ' strings convert directly.
        chkSTRAutoProcess.Checked = CBool(IIf(Utility.GetSystemConfigurationValue("STR_Auto_Process") = "", False, Utility.GetSystemConfigurationValue("STR_Auto_Process")))
        ' The IIf result is an Object holding either 0 or the stored string, which Checked then
        ' converts implicitly to Boolean.
        chkSTRAutoDispatch.Checked = IIf(Utility.GetSystemConfigurationValue("STR_Auto_Dispatch") = "", 0, Utility.GetSystemConfigurationValue("STR_Auto_Dispatch"))

        cmbSupplier.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("AssemblySupplierID")))
        cmbDefaultLanguage.Text = Utility.GetSystemConfigurationValue("SystemLanguage")

        ' If the stored format is not one of the combo's values, SelectedIndex becomes -1 and the
        ' text falls back to "dd/MMM/yyyy".
        cmbDateDisplay.SelectedValue = Utility.GetSystemConfigurationValue("DisplayDateFormat")
        If cmbDateDisplay.SelectedIndex = -1 Then
            cmbDateDisplay.Text = "dd/MMM/yyyy"
        End If

        ' An empty value unchecks the box; any other stored string is converted implicitly to
        ' Boolean.
        chkUniqueProductName.Checked = IIf(Utility.GetSystemConfigurationValue("UniqueProductName") = String.Empty, 0, Utility.GetSystemConfigurationValue("UniqueProductName"))
        chkUniqueOtherCode.Checked = IIf(Utility.GetSystemConfigurationValue("UniqueOtherCode") = String.Empty, 0, Utility.GetSystemConfigurationValue("UniqueOtherCode"))
        ' An empty limit displays "0" rather than a blank box.
        txtAdjustmentLimit.Text = IIf(Utility.GetSystemConfigurationValue("AdjustmentLimit") = String.Empty, 0, Utility.GetSystemConfigurationValue("AdjustmentLimit"))
        chkShowInvInPhysical.Checked = IIf(Utility.GetSystemConfigurationValue("isShowSystemInv") = "False", 0, 1)
        cmbRetailPriceMethodology.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("RetailPriceMethodology")))
        txtWghtBarcodePattern.Text = IIf(Utility.GetSystemConfigurationValue("weight_barcode_pattern") = String.Empty, "", Utility.GetSystemConfigurationValue("weight_barcode_pattern"))
        txtDefaultBackupPath.Text = IIf(Utility.GetSystemConfigurationValue("default_backup_location") = String.Empty, "", Utility.GetSystemConfigurationValue("default_backup_location"))
        ' Val keeps only the leading numeric part, so "12abc" shows 12 and a blank value shows 0.
        txtVariableProductCodeLength.Text = Val(Utility.GetSystemConfigurationValue("variable_product_code_length"))
        chkEnableCustomerBarcodes.Checked = IIf(Utility.GetSystemConfigurationValue("IsCutomerOldBarcodeEnabled") = "False", 0, 1)
        chkAutoRefreshProduct.Checked = IIf(Utility.GetSystemConfigurationValue("Refresh Product Collection") = "True", 1, 0)
        chkPackQty.Checked = IIf(Utility.GetSystemConfigurationValue("Show_Pack_In_Reports") = "True", 1, 0)

        'Get Product Structure of DB
        DtStck = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductProgramStock.ToString), DataTable).Copy()
        ' Once the stock table has any row, the product code length, type and variable-length
        ' options are locked. With an empty table they stay editable.
        If DtStck.Rows.Count > 0 Then
            chkProductCodeOnly.Enabled = False
            chkVariableLength.Enabled = False
            txtProductNoLength.Enabled = False
            ddlProductCodeDataType.Enabled = False
        Else
            chkProductCodeOnly.Enabled = True
            chkVariableLength.Enabled = True
            txtProductNoLength.Enabled = True
            ddlProductCodeDataType.Enabled = True
        End If


        ' ClearStructure runs before rebinding so that RetrieveStructure regenerates the columns
        ' from this table rather than keeping the previous layout.
        DtAllCongifRec = New SystemConfigurationDAL().GetBarCode("")
        grdAllRecords.ClearStructure()
        grdAllRecords.DataSource = DtAllCongifRec
        grdAllRecords.RetrieveStructure()
        ApplyGridSettings("")
        ' The Count aggregate targets the column at index 1, so the returned table must have at
        ' least two columns.
        grdAllRecords.RootTable.Columns(1).AggregateFunction = AggregateFunction.Count

        chkNegativeInvMsg.Checked = IIf(Utility.GetSystemConfigurationValue("IsShowShopInvMsg") = "False", 0, 1)
        chkInvSearchRepShop.Checked = IIf(Utility.GetSystemConfigurationValue("Show Sales Search Button for shops") = "False", 0, 1)
        chkPrdPicture.Checked = IIf(Utility.GetSystemConfigurationValue("IsShowPictureOnPOS") = "False", 0, 1)
        chkEnableSalesPerson.Checked = IIf(Utility.GetSystemConfigurationValue("IsShowSalePerson") = "False", 0, 1)
        chkClearSalesPerson.Checked = IIf(Utility.GetSystemConfigurationValue("IsClearSalesPerson") = "False", 0, 1)
        chkBatchExp.Checked = IIf(Utility.GetSystemConfigurationValue("Product_Batch_Expiry") = "False", 0, 1)
        chkFOCConfig.Checked = IIf(Utility.GetSystemConfigurationValue("Is_Show_Foc") = "False", 0, 1)
        chkWeightedPrice.Checked = IIf(Utility.GetSystemConfigurationValue("Is_Weighted_Price") = "False", 0, 1)
        chkRetailPrice.Checked = IIf(Utility.GetSystemConfigurationValue("Is_Editable_Price") = "False", 0, 1)

        ddlEntrySeq.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("IsEnableQty")))
        ' The empty case is handled before CBool, which cannot convert an empty string. The three
        ' blocks below follow the same pattern.
        If Utility.GetSystemConfigurationValue("Is_SalePriceEditable_onSaleAndReturn") = "" Then
            chkEditablePrice.Checked = False
        Else
            chkEditablePrice.Checked = CBool(Utility.GetSystemConfigurationValue("Is_SalePriceEditable_onSaleAndReturn"))
        End If
        If Utility.GetSystemConfigurationValue("Block_Negative_Inventory_Sale") = "" Then
            chkBlockNegInv.Checked = False
        Else
            chkBlockNegInv.Checked = CBool(Utility.GetSystemConfigurationValue("Block_Negative_Inventory_Sale"))
        End If

        If Utility.GetSystemConfigurationValue("AllowEditableDiscountOnSales") = "" Then
            chkEditableProductDiscount.Checked = False
        Else
            chkEditableProductDiscount.Checked = CBool(Utility.GetSystemConfigurationValue("AllowEditableDiscountOnSales"))
        End If

        If Utility.GetSystemConfigurationValue("ShowCutPieceDiscount") = "" Then
            chkShowCutPieceDiscount.Checked = False
        Else
            chkShowCutPieceDiscount.Checked = CBool(Utility.GetSystemConfigurationValue("ShowCutPieceDiscount"))
        End If

        chkSqlInvoice.Checked = IIf(Utility.GetSystemConfigurationValue("EnableSQLServer2005Reporting") = "False", 0, 1)
        chkAllowUpdateAvgCost.Checked = IIf(Utility.GetSystemConfigurationValue(chkAllowUpdateAvgCost.Tag.ToString) = "True", 1, 0)
        chkAssingInvNo.Checked = IIf(Utility.GetSystemConfigurationValue("Assign Invoice No To All") = "False", 0, 1)
        txtCaption.Text = Utility.GetSystemConfigurationValue("Invoice_Caption")
        chkPrintPrdName.Checked = IIf(Utility.GetSystemConfigurationValue("Invoice_Product_Name") = "False", 0, 1)
        chkPrintInv.Checked = IIf(Utility.GetSystemConfigurationValue("EnablePrintInvoice") = "False", 0, 1)
        chkPrintPreview.Checked = IIf(Utility.GetSystemConfigurationValue("EnablePrintPreviewInvoice") = "False", 0, 1)
        chkShowInvoiceLogo.Checked = IIf(Utility.GetSystemConfigurationValue("ShowLogoOnInvoice") = "False", 0, 1)
        txtNoOfInvoices.Text = Utility.GetSystemConfigurationValue("NoofInvoiceCopies")
        txtInvFooter.Text = Utility.GetSystemConfigurationValue("Invoice_Footer_1")
        chkDistinctItemsInSales.Checked = IIf(Utility.GetSystemConfigurationValue("Distinct_items_in_Sales") = "False", 0, 1)
        chkEnableTouchScreen.Checked = IIf(Utility.GetSystemConfigurationValue("EnableTouchScreen").ToString.ToUpper = "TRUE", 1, 0)
        chkNumericPad.Checked = IIf(Utility.GetSystemConfigurationValue("Enable_Touch_Pad").ToString.ToUpper = "TRUE", 1, 0)
        ddlTouchScreenButton.Text = Utility.GetSystemConfigurationValue("TouchScreenButton")
        ChkPrintProdCode.Checked = IIf(Utility.GetSystemConfigurationValue("ShowProductCode_OnInvoice") = "False", 0, 1)
        ChkInvoiceHeader.Checked = IIf(Utility.GetSystemConfigurationValue("ShowInvoiceHeader") = "False", 0, 1)
        chkCustomerCardSecurity.Checked = IIf(Utility.GetSystemConfigurationValue("IsMembershipSecurity") = "False", 0, 1)
        chkCustomerClub.Checked = IIf(Utility.GetSystemConfigurationValue("Member_Module") = "False", 0, 1)
        chkCustomerLedger.Checked = IIf(Utility.GetSystemConfigurationValue("IsEnableCustomerModule") = "False", 0, 1)
        chkAllowCustomer.Checked = IIf(Utility.GetSystemConfigurationValue("ExpiredMembershipSaleInvoice") = "False", 0, 1)
        chkEnableSimpleCustInfo.Checked = IIf(Utility.GetSystemConfigurationValue("IsEnableMemberInfoNew") = "False", 0, 1)

        ' These fields are read straight from row 0 of the copied table, so that table must
        ' contain at least one row.
        txtMemberShipFee.Text = DtSysConfig.Rows(0)("MemberShip Fee").ToString()
        txtRenewalFee.Text = DtSysConfig.Rows(0)("Renewal Fee").ToString()
        ' CDate throws if the stored expiry text is not a valid date.
        dtpCardExpiry.Value = CDate(DtSysConfig.Rows(0)("Member Ship Card Expiry").ToString())
        chkVisibleCustInfo.Checked = IIf(Utility.GetSystemConfigurationValue("VisibleCustomerPersonalInfo") = "False", 0, 1)
        chkAutoUpdateAssemblyCostPrice.Checked = IIf(Utility.GetSystemConfigurationValue("Enable_AutoupdatAssembly_CostPrice") = "False", 0, 1)
        chkDisplayUnit.Checked = IIf(Utility.GetSystemConfigurationValue("IsCustomerDisplay") = "False", 0, 1)
        ' FindStringExact returns -1 when the stored port name matches no entry, which leaves the
        ' combo with no selection. The cash drawer and SMS port lines behave the same way.
        ddlCusotmerDisplay.SelectedIndex = ddlCusotmerDisplay.FindStringExact(Utility.GetSystemConfigurationValue("DisplayUnitPort"))
        chkCashDrawer.Checked = IIf(Utility.GetSystemConfigurationValue("IsEnableCashDrawer") = "False", 0, 1)
        ddlCashDrawerPort.SelectedIndex = ddlCashDrawerPort.FindStringExact(Utility.GetSystemConfigurationValue("CashDrawerPort"))
        chkMobileSMS.Checked = IIf(Utility.GetSystemConfigurationValue("IsEnableMobileSMS") = "False", 0, 1)
        ddlMobileSMS.SelectedIndex = ddlMobileSMS.FindStringExact(Utility.GetSystemConfigurationValue("MobilePort"))
        ddlDefaultScanningMode.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("Defualt_Scanning_Mode")))
        dllPertroleumLineItems.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("PetroleumProductLineItem")))
        ' Val returns a Double that is converted to the index, so an empty setting selects the
        ' first entry.
        chkDefultSaleUnit.SelectedIndex = Val(Utility.GetSystemConfigurationValue("DefultSaleUnit"))
        chkDefualtFocus.SelectedIndex = Val(Utility.GetSystemConfigurationValue("FocusOnScreenLoad"))
        Dim getSKUID As SystemConfigurationDAL = New SystemConfigurationDAL
        ' Both SKU IDs are reset to 0 first, so a missing or empty setting leaves them at 0 and
        ' skips the product code lookups below.
        IntCustOrderSKUID = 0
        ' AndAlso stops at the Nothing test, so the empty-string comparison never runs on a null
        ' value.
        If Utility.GetSystemConfigurationValue("Customer_Order_SKUID") IsNot Nothing AndAlso Utility.GetSystemConfigurationValue("Customer_Order_SKUID") <> "" Then
            IntCustOrderSKUID = Utility.GetSystemConfigurationValue("Customer_Order_SKUID")
        End If

        IntCustAlterationSKUID = 0
        If Utility.GetSystemConfigurationValue("Customer_Alteration_SKUID") IsNot Nothing AndAlso Utility.GetSystemConfigurationValue("Customer_Alteration_SKUID") <> "" Then
            IntCustAlterationSKUID = Utility.GetSystemConfigurationValue("Customer_Alteration_SKUID")
        End If

        ' The product code is looked up only for a nonzero ID, so an unset SKU leaves the masked
        ' textbox as it was.
        If IntCustOrderSKUID <> 0 Then
            mtxtCustOrderSKU.Text = getSKUID.getProduct_Code(IntCustOrderSKUID)

        End If

        If IntCustAlterationSKUID <> 0 Then
            mtxtCustAlterationSKU.Text = getSKUID.getProduct_Code(IntCustAlterationSKUID)

        End If
        ddlOrderLineItem.SelectedValue = CInt(Val(Utility.GetSystemConfigurationValue("OrderAlterationLineItem")))
        ' A DBNull signature leaves picSignature unchanged.
        If Not IsDBNull(DtSysConfig.Rows(0).Item("Member Ship Signature")) Then

            Dim ByteArr As Byte() = CType(DtSysConfig.Rows(0).Item("Member Ship Signature"), Byte())
            Dim MStrm As New MemoryStream(ByteArr)

            With Me.picSignature
                ' Image.FromStream needs its stream for as long as the image lives. Copying into a
                ' new Bitmap lets the original be disposed here and the MemoryStream be closed
                ' afterward.
                Using imgStored As Image = Image.FromStream(MStrm)
                    .Image = New Bitmap(imgStored)
                End Using
                ' SizeMode is assigned twice; the later StretchImage assignment is the one that
                ' remains.
                .SizeMode = PictureBoxSizeMode.CenterImage
                .BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                .SizeMode = PictureBoxSizeMode.StretchImage
            End With
            MStrm.Close()
        End If
        DtLocation = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.Locations.ToString), DataTable).Copy()
        ' The location list is bound only when the cached table has rows. The SelectedValue
        ' assignment below runs either way.
        If DtLocation.Rows.Count > 0 Then
            ddlCompany.DisplayMember = "Location Code"
            ddlCompany.ValueMember = "Location ID"
            ddlCompany.DataSource = DtLocation
        End If
        ' Appending "" turns a Nothing setting into an empty string, so Val yields 0 instead of
        ' failing.
        ddlCompany.SelectedValue = Val(Utility.GetSystemConfigurationValue("gl_location_code") & "")
        ' The GL integration flag is stored encrypted; the box is checked only when it decrypts to
        ' exactly "1".
        If (SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1") Then
            chkGLIntegration.Checked = True
        Else
            chkGLIntegration.Checked = False
        End If

        ' In the GL trial version the integration checkbox is shown but cannot be changed.
        If Utility.IsGLTrialVersion Then
            chkGLIntegration.Enabled = False
        Else
            chkGLIntegration.Enabled = True
        End If

        ' The date picker is set only when a value exists and parses as a date. Otherwise it keeps
        ' its current date.
        If Len(Utility.GetSystemConfigurationValue("integeration_date")) > 0 Then
            If IsDate(Utility.GetSystemConfigurationValue("integeration_date")) Then
                dtpGLIntegration.Value = Utility.GetSystemConfigurationValue("integeration_date")
            End If
        End If
        chkLineItemWise.Checked = IIf(Utility.GetSystemConfigurationValue("line_item_wise_integrated") = "False", 0, 1)

        Dim obj_SystemConfiguration As DAL.SystemConfigurationDAL
        obj_SystemConfiguration = New DAL.SystemConfigurationDAL()
        ' Each GL account control gets the account code as Text and the numeric ID as GLAccountID.
        ' The control's validating routine is then called directly with Nothing for sender and
        ' args, after both values are set. The same three-step pattern repeats for every account
        ' below.
        txtStockValueAcc.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_stock_value_account"))
        txtStockValueAcc.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_stock_value_account") & "")
        txtStockValueAcc.txtACName_Validating(Nothing, Nothing)
        txtSTaxVendor.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_sales_tax_deducted"))
        txtSTaxVendor.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_sales_tax_deducted") & "")
        txtSTaxVendor.txtACName_Validating(Nothing, Nothing)

        txtSTaxCustomer.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_sales_tax_payable"))
        txtSTaxCustomer.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_sales_tax_payable") & "")
        txtSTaxCustomer.txtACName_Validating(Nothing, Nothing)

        txtITaxVendor.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_income_tax_payable"))
        txtITaxVendor.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_income_tax_payable") & "")
        txtITaxVendor.txtACName_Validating(Nothing, Nothing)


        txtITaxCustomer.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_income_tax_deducted"))
        txtITaxCustomer.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_income_tax_deducted") & "")
        txtITaxCustomer.txtACName_Validating(Nothing, Nothing)

        chkCustomerReceipt.Checked = IIf(Utility.GetSystemConfigurationValue("allowed_customer_receipt") = "False", 0, 1)

        txtLoadingExp.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_loading_expense"))
        txtLoadingExp.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_loading_expense") & "")
        txtLoadingExp.txtACName_Validating(Nothing, Nothing)

        txtFreightExp.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_freight_expense"))
        txtFreightExp.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_freight_expense") & "")
        txtFreightExp.txtACName_Validating(Nothing, Nothing)

        txtOtherExp.Text = obj_SystemConfiguration.getDetail_Code(Utility.GetSystemConfigurationValue("gl_acc_other_expense"))
        txtOtherExp.GLAccountID = Val(Utility.GetSystemConfigurationValue("gl_acc_other_expense") & "")
        txtOtherExp.txtACName_Validating(Nothing, Nothing)

        chkAutoholding.Checked = IIf(Utility.GetSystemConfigurationValue("AutoHolding") = "False", 0, 1)

        ' The customer and supplier account heads use getSubSub_Code rather than getDetail_Code,
        ' but otherwise follow the same pattern of Text, GLAccountID and validation.
        UiCtrlGLCustomerAccHead.Text = obj_SystemConfiguration.getSubSub_Code(Utility.GetSystemConfigurationValue("CustomerSubSubAccHead"))
        UiCtrlGLCustomerAccHead.GLAccountID = Val(Utility.GetSystemConfigurationValue("CustomerSubSubAccHead") & "")
        UiCtrlGLCustomerAccHead.txtACName_Validating(Nothing, Nothing)

        UiCtrlGLSupplierAccHead.Text = obj_SystemConfiguration.getSubSub_Code(Utility.GetSystemConfigurationValue("SupplierSubSubAccHead"))
        UiCtrlGLSupplierAccHead.GLAccountID = Val(Utility.GetSystemConfigurationValue("SupplierSubSubAccHead") & "")
        UiCtrlGLSupplierAccHead.txtACName_Validating(Nothing, Nothing)


        chkCreateCusSupinGLtoo.Checked = IIf(Utility.GetSystemConfigurationValue("IsAutoCreateCusSuppinGL") = "False", 0, 1)

        'Assign General value for GL Defined Header when user click on button Setting for GL integration when user want to do new integration with GL
        proSetControls()

        ' If reading the attribute sequence throws, the textbox falls back to "4".
        Try
            txtProductAttribute.Text = Utility.GetSystemConfigurationValue("ProductAttributeSequence")
        Catch ex As Exception
            txtProductAttribute.Text = "4"
        End Try

        Try
            ' Values other than exactly "False" or "True" leave the checkbox unchanged. Because
            ' all three settings share one Try, an exception in any of them skips the ones after
            ' it.
            If Utility.GetSystemConfigurationValue("EnableStockRefreshOnSales") = "False" Then
                chkEnableStockRefreshOnSales.Checked = False
            ElseIf Utility.GetSystemConfigurationValue("EnableStockRefreshOnSales") = "True" Then
                chkEnableStockRefreshOnSales.Checked = True
            End If

            ' The handler for this checkbox was removed at the start of the method, so this
            ' assignment does not run it.
            If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "False" Then
                chkMultiCustomerDisc.Checked = False

            ElseIf Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                chkMultiCustomerDisc.Checked = True

            End If

            If Utility.GetSystemConfigurationValue("POS_Based_LineItem") = "False" Then
                ChkPOS_BasedLineItem.Checked = False

            ElseIf Utility.GetSystemConfigurationValue("POS_Based_LineItem") = "True" Then
                ChkPOS_BasedLineItem.Checked = True

            End If
        Catch ex As Exception

        End Try

        Try
            ' CInt throws on an empty or non-numeric value; the empty Catch then leaves the
            ' supplier selection as it was.
            cmbOpeningSupplier.SelectedValue = CInt(Utility.GetSystemConfigurationValue("OpeningStockSupplier"))
        Catch ex As Exception

        End Try

        ' A decrypted Version of "2" or "3" unchecks the auto-create option. The Enabled values
        ' set in this block are overwritten by the next block, so only that unchecking persists.
        If SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "2" Or SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "3" Then
            chkCreateCusSupinGLtoo.Checked = False
            chkCreateCusSupinGLtoo.Enabled = False
            UiCtrlGLCustomerAccHead.Enabled = False
            UiCtrlGLSupplierAccHead.Enabled = False
        Else
            chkCreateCusSupinGLtoo.Enabled = True
            UiCtrlGLCustomerAccHead.Enabled = True
            UiCtrlGLSupplierAccHead.Enabled = True
        End If
        ' Both branches set Enabled on all three controls, so their final Enabled state depends
        ' only on whether integrated_with_gl decrypts to "1".
        If SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") <> "1" Then
            chkCreateCusSupinGLtoo.Enabled = False
            UiCtrlGLCustomerAccHead.Enabled = False
            UiCtrlGLSupplierAccHead.Enabled = False
        Else
            chkCreateCusSupinGLtoo.Enabled = True
            UiCtrlGLCustomerAccHead.Enabled = True
            UiCtrlGLSupplierAccHead.Enabled = True
        End If
    End Sub
#End Region

End Class
