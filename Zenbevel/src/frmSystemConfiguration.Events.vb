' Event handlers for the system configuration form. They cover keyboard shortcuts, the load
' sequence and one dispatcher for the toolbar buttons. They also fill the barcode preview from the
' selected grid row, filter keystrokes in numeric and pattern fields, and keep dependent check
' boxes in step. Help comes from popups and a click-for-help mode. Load runs a fixed chain: check
' the edition setting, read the security controls, fill the combos, check the GL license, display
' the record and reset the controls. State is shared through form fields such as mobjControlList,
' mobjSysConfg and the SKU IDs filled by the product pickers. The cursor doubles as a flag: while
' it is the Help cursor, clicks on settings controls show help instead of editing.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.Reporting.WinForms
Imports System.Configuration
Imports System.ComponentModel
Imports System.Drawing.Printing

Imports System.Drawing.Text
Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Form Variables"


#End Region

#Region "Form Enumuration"
    ''' <summary>
    ''' Column positions of the barcode grid, starting at ProductBarcodeID = 0.
    ''' grdAllRecords_SelectionChanged reads columns 3, 6, 7 and 8 by number, and those match Image,
    ''' Active, Left_Margin and Top_Margin here. Reordering either the enum or the grid columns
    ''' breaks those reads.
    ''' </summary>
    Private Enum EnumGridBarCode
        ProductBarcodeID
        SrNo
        BarCode
        Image
        rptFile
        With_SizeColor
        Active
        Left_Margin
        Top_Margin
        MaxProductCode
    End Enum
    ''' <summary>
    ''' Tab pages in display order, from pgCompany = 0 to pgGL = 7. Load opens index 0, the company
    ''' page.
    ''' </summary>
    Private Enum EnumTabPages
        pgCompany
        pgProduct
        pgProductBarCode
        pgSales
        pgInvoice
        pgCustomerClub
        pgExternal
        pgGL

    End Enum

#End Region

#Region "FORM EVENTS"

    ''' <summary>
    ''' Keyboard shortcuts. Each one works only while its matching button is enabled, so a shortcut
    ''' can never do more than the visible buttons allow. Because comparison binds tighter than And,
    ''' the test reads as Control And (KeyCode = U).
    ''' </summary>
    Private Sub frmSystemConfiguration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = Keys.U Then
            If btnUpdate.Enabled = True Then Update("")
        ElseIf e.Control And e.KeyCode = Keys.E Then
            ' Ctrl+E refreshes the barcode preview and margins from the current grid row by
            ' calling the selection handler directly. Both arguments are Nothing, which that
            ' handler never reads. Unlike the Cancel button, it does not call DisplayRecord.
            If btnCancel.Enabled = True Then grdAllRecords_SelectionChanged(Nothing, Nothing)
        ElseIf e.Control And e.KeyCode = Keys.X Then
            If btnExit.Enabled = True Then Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The chain of calls here runs in a set order. The combos must be filled before DisplayRecord
    ''' selects values in them. ReSetControls runs last, so it sees the fully loaded form.
    ''' </summary>
    Private Sub frmSystemConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The block-adjustment option is offered only when the decrypted "Version" setting equals
        ' "3". Any other value leaves the check box disabled.
        If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = "3" Then
            Me.chkBlockAdjustment.Enabled = True
        Else
            Me.chkBlockAdjustment.Enabled = False
        End If
        ' The security control list for this form is looked up by the form's Name and kept in
        ' mobjControlList for other members of the form to use.
        mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
        TabSysConfig.SelectTab(0)
        FillCombos("")
        ' The GL license check must run before DisplayRecord, because it sets the shared
        ' IsGLTrialVersion flag.
        GLIntegerationSettings()
        DisplayRecord()
        AddHandler ChkPOS_BasedLineItem.CheckStateChanged, AddressOf ChkPOS_BasedLineItem_CheckStateChanged
        AddHandler chkMultiCustomerDisc.CheckStateChanged, AddressOf chkMultiCustomerDisc_CheckStateChanged
        ReSetControls("")
    End Sub

    Private Sub frmSystemConfiguration_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' One handler serves all six toolbar buttons and picks the action by comparing the sender's
    ''' Name. Any exception from an action is shown as a message instead of escaping the click.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btnObj As Button = DirectCast(sender, Button)
            If btnObj.Name = btnNew.Name Then
                ReSetControls("")
            ElseIf btnObj.Name = btnSave.Name Then
                Save("")
            ElseIf btnObj.Name = btnUpdate.Name Then
                Update("")
            ElseIf btnObj.Name = btnDelete.Name Then
                Delete("")
            ElseIf btnObj.Name = btnCancel.Name Then
                DisplayRecord()
            ElseIf btnObj.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' mobjSysConfg is cleared after every button action, whether the action succeeded or
            ' failed, so no action can reuse an object left over from an earlier click.
            mobjSysConfg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected barcode row's image, margins and active flag. With no rows at all, the
    ''' controls are reset instead.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        If grdAllRecords.RowCount = 0 Then
            ReSetControls("")
            Exit Sub
        End If
        ' The grid's totals row is not a record. Selecting it moves the selection up one row, so
        ' the preview always shows a real barcode row.
        If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
            grdAllRecords.Row = grdAllRecords.Row - 1
            Exit Sub
        End If

        ' The image path is the application folder plus "\Images\BarCode\" plus the file name in
        ' column 3. For example, "code128.bmp" becomes <app folder>\Images\BarCode\code128.bmp.
        ' Setting ImageLocation makes the PictureBox load the file from that path.
        Dim strImage As String = My.Application.Info.DirectoryPath & "\Images\BarCode\" & grdAllRecords.GetValue(3).ToString
        picBarCode.ImageLocation = strImage
        txtLeftMargin.Text = CType(IIf(IsDBNull(grdAllRecords.GetValue(7).ToString()), "", grdAllRecords.GetValue(7).ToString()), String)
        txtTopMargin.Text = CType(IIf(IsDBNull(grdAllRecords.GetValue(8).ToString()), "", grdAllRecords.GetValue(8).ToString()), String)
        ' The Active cell's text must convert to Boolean, for example "True" or "False".
        chkSetActive.Checked = CType(grdAllRecords.GetValue(6).ToString(), Boolean)
    End Sub

    ''' <summary>
    ''' Lets the user pick a signature image, shows it stretched to fit the picture box and keeps
    ''' the chosen file path in txtCardSignature.
    ''' </summary>
    Private Sub btnSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSignature.Click
        With dlgSignature
            .InitialDirectory = "C:\"
            .Filter = "Image Files (*.jpg, *.bmp, *.gif)|*.jpg;*.bmp;*.gif"
            .FilterIndex = 2
        End With
        If dlgSignature.ShowDialog() = Windows.Forms.DialogResult.OK Then
            With picSignature
                .Image = System.Drawing.Image.FromFile(dlgSignature.FileName)
                .SizeMode = PictureBoxSizeMode.CenterImage
                .BorderStyle = BorderStyle.Fixed3D
                .SizeMode = PictureBoxSizeMode.StretchImage
            End With
            txtCardSignature.Text = dlgSignature.FileName
        End If

    End Sub
    ''' <summary>
    ''' The account type at index 1 cannot be combined with POS-based accounting, so that option is
    ''' unticked and locked. Choosing any other type unlocks it but leaves it unticked.
    ''' </summary>
    Private Sub ddlAccountType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlAccountType.SelectedIndexChanged
        If ddlAccountType.SelectedIndex = 1 Then
            chkPOSBaseAccounting.Checked = False
            chkPOSBaseAccounting.Enabled = False
        Else
            chkPOSBaseAccounting.Enabled = True
        End If
    End Sub
    Private Sub txtNoOfInvoices_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNoOfInvoices.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, txtNoOfInvoices, False)
    End Sub
    ''' <summary>
    ''' Keeps the invoice count at least 1 once the field loses focus. Val returns 0 for "" or
    ''' "abc", and -2 is also below 1, so all three become "1". A value such as "3" is left alone.
    ''' </summary>
    Private Sub txtNoOfInvoices_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNoOfInvoices.LostFocus
        If Val(txtNoOfInvoices.Text) <= 0 Then
            txtNoOfInvoices.Text = CStr(1)
        End If
    End Sub

    ''' <summary>
    ''' The five product-variable captions are never left blank. An empty or all-space entry becomes
    ''' "Not in Use" when the field loses focus.
    ''' </summary>
    Private Sub txtProdVar1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdVar1.LostFocus
        If Trim(txtProdVar1.Text) = "" Then
            txtProdVar1.Text = "Not in Use"
        End If
    End Sub
    Private Sub txtProdVar2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdVar2.LostFocus
        If Trim(txtProdVar2.Text) = "" Then
            txtProdVar2.Text = "Not in Use"
        End If
    End Sub
    Private Sub txtProdVar3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdVar3.LostFocus
        If Trim(txtProdVar3.Text) = "" Then
            txtProdVar3.Text = "Not in Use"
        End If
    End Sub
    Private Sub txtProdVar4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdVar4.LostFocus
        If Trim(txtProdVar4.Text) = "" Then
            txtProdVar4.Text = "Not in Use"
        End If
    End Sub
    Private Sub txtProdVar5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdVar5.LostFocus
        If Trim(txtProdVar5.Text) = "" Then
            txtProdVar5.Text = "Not in Use"
        End If
    End Sub

    ''' <summary>
    ''' Keystroke filters for numeric fields. The third argument is False for the count fields and
    ''' True for the fee, length, currency and margin fields.
    ''' </summary>
    Private Sub txtNegativeCount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNegativeCount.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtNegativeCount, False)
    End Sub
    Private Sub txtNegativeCount_Rep_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNegativeCount_Rep.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, txtNegativeCount_Rep, False)
    End Sub
    Private Sub txtMemberShipFee_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMemberShipFee.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtMemberShipFee, True)
    End Sub

    Private Sub txtRenewalFee_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRenewalFee.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtRenewalFee, True)
    End Sub
    Private Sub txtProductNoLength_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProductNoLength.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtProductNoLength, True)
    End Sub

    Private Sub txtCurrency_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrency.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtCurrency, True)
    End Sub
    Private Sub txtLeftMargin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLeftMargin.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtLeftMargin, True)
    End Sub

    Private Sub txtTopMargin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTopMargin.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtTopMargin, True)
    End Sub

    ''' <summary>
    ''' Choosing a default language also sets the input language combo to the same text.
    ''' </summary>
    Private Sub cmbDefaultLanguage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDefaultLanguage.SelectedIndexChanged
        cmbInputLanguage.Text = cmbDefaultLanguage.Text
    End Sub
#End Region

#Region "User Defined Functions"

    ''' <summary>
    ''' Product picker callback. It keeps the picked item's ID in IntCustOrderSKUID and shows its
    ''' product code in the matching masked box. The alteration SKU picker below does the same with
    ''' its own fields.
    ''' </summary>
    Private Sub txtCustOrderSKU_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtCustOrderSKU.GetProduct
        Try
            IntCustOrderSKUID = txtCustOrderSKU.ProductItemID
            mtxtCustOrderSKU.Text = txtCustOrderSKU.ProductCode
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub txtCustAlterationSKU_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtCustAlterationSKU.GetProduct
        Try
            IntCustAlterationSKUID = txtCustAlterationSKU.ProductItemID
            mtxtCustAlterationSKU.Text = txtCustAlterationSKU.ProductCode
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub txtVariableProductCodeLength_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVariableProductCodeLength.KeyPress
        ModUtlGlobalFunctions.NumericInput(e, Me.txtProductNoLength, True)
    End Sub

    ''' <summary>
    ''' The variable code length can be edited only while variable-length product codes are ticked.
    ''' </summary>
    Private Sub chkVariableLength_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVariableLength.CheckedChanged
        txtVariableProductCodeLength.Enabled = chkVariableLength.Checked
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if the GL license is valid or not
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub GLIntegerationSettings()
        ' The server name comes from the StrDBServerName app setting and is passed to the GL
        ' license check.
        Dim strServerName As String = ConfigurationManager.AppSettings("StrDBServerName")
        Try
            Dim objSystemConfigurationDAL As New DAL.SystemConfigurationDAL
            Dim result As Boolean = objSystemConfigurationDAL.ValidateGLLicense(strServerName)
            ' A failed check marks the shared GL state as trial, and a passing one clears it. If
            ' the check throws, the flag keeps its previous value and only the error is shown.
            If result = False Then
                Utility.Utility.IsGLTrialVersion = True
                Exit Sub
            Else
                Utility.Utility.IsGLTrialVersion = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkGLIntegration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGLIntegration.CheckedChanged

    End Sub
#End Region
    ''' <summary>
    ''' Shows the product attribute help as a popup just under its button. The attributes are
    ''' numbered 1 to 12 and listed in a chosen sequence such as 4,1,5. Any error while showing the
    ''' popup is ignored.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnProductAttricuteSelectionHelp.Click
        Try
            Dim builder As New StringBuilder
            builder.AppendLine("Product attribute selection as following")
            builder.AppendLine("")
            builder.AppendLine("1 = Pack Units, Pack Qty, Pack Price (Conversion factor), 2 = Category, 3 = Sub Category,")
            builder.AppendLine("4 = Product Group, 5 = Product Variable 1, 6 = Product Variable 2,")
            builder.AppendLine("7 = Cal Season, 8 = Product Variable 4, 9 = Product Variable 5,")
            builder.AppendLine("10 =  Product Variable 3, 11 = Supplier, 12 = Cost,")
            builder.AppendLine("")
            builder.AppendLine("Note: user can change the sequence of attributes")
            builder.AppendLine("12 no is just flag for cost price visiblity and not affective on sequence")
            builder.AppendLine("e.g. 4,1,5")

            ' Help.ShowPopup takes screen coordinates, so the popup is placed from the button's
            ' screen position, just below it.
            Help.ShowPopup(btnProductAttricuteSelectionHelp, builder.ToString, btnProductAttricuteSelectionHelp.PointToScreen(New Point(0, btnProductAttricuteSelectionHelp.Height)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Help for the weighted barcode pattern, whose parts are separated by pipes. In the sample
    ''' 17|1-7|9-12|14-17|1000, the barcode is 17 characters long. Characters 1 to 7 hold the
    ''' product code, 9 to 12 the quantity and 14 to 17 the price, and 1000 is the weight divisor.
    ''' </summary>
    Private Sub btnWeightedBarcodePatternHelp_Click(sender As Object, e As EventArgs) Handles btnWeightedBarcodePatternHelp.Click
        Try
            Dim builder As New StringBuilder
            builder.AppendLine("Weighted barcode pattern help")
            builder.AppendLine("")
            builder.AppendLine("e.g. 17|1-7|9-12|14-17|1000")
            builder.AppendLine("")
            builder.AppendLine("17 is total barcode length")
            builder.AppendLine("1-7 is product code length")
            builder.AppendLine("9-12 is quantity length")
            builder.AppendLine("14-17 is price length")
            builder.AppendLine("and the last one is weight divisor")

            Help.ShowPopup(btnWeightedBarcodePatternHelp, builder.ToString, btnWeightedBarcodePatternHelp.PointToScreen(New Point(0, btnWeightedBarcodePatternHelp.Height)))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkBlockNegInv_CheckedChanged(sender As Object, e As EventArgs) Handles chkBlockNegInv.CheckedChanged

    End Sub

    Private Sub chkShowCutPieceDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCutPieceDiscount.CheckedChanged
    End Sub


    ''' <summary>
    ''' Help for the sale SMS text. In the message, * stands for the company name plus shop code and
    ''' # stands for the invoice amount.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim builder As New StringBuilder
            builder.AppendLine("User has to write the message here which he wants to send as SMS to customers when sale is made.")
            builder.AppendLine("")
            builder.AppendLine("Format of Sale Message will be like this. Thank you for visiting us at *, Your sale amount is #")
            builder.AppendLine("")
            builder.AppendLine("Note: You can write any message,  put * where you want to put Company Name plus Shop Code and put # where you want to put invoice amount.")

            Help.ShowPopup(btnWeightedBarcodePatternHelp, builder.ToString, Button1.PointToScreen(New Point(0, Button1.Height)))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Help for the head-office cell number field, which receives a copy of the sale SMS.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim builder As New StringBuilder
            builder.AppendLine("You can also send an SMS copy to some person in management or in Head Office, for this you have to give that person CELL #.")

            Help.ShowPopup(btnWeightedBarcodePatternHelp, builder.ToString, Button2.PointToScreen(New Point(0, Button2.Height)))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every check-state change of the POS line-item option calls the line-item DAL to delete
    ''' line-item comments. Toggling the box on or off both trigger the delete, and the returned
    ''' message is not used.
    ''' </summary>
    Private Sub ChkPOS_BasedLineItem_CheckStateChanged(sender As Object, e As EventArgs) Handles ChkPOS_BasedLineItem.CheckStateChanged
        Dim StrMsg = New DAL.LineItemDAL().DeleteLineItemcomments()
    End Sub

    ''' <summary>
    ''' Help for where the invoice logo file must be placed and what it must be named.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            Dim builder As New StringBuilder
            builder.AppendLine("Company Logo should be placed in 'Reports\Sales Reports\Sales Invoices' at the installtion path of Zenbevel RMS")
            builder.AppendLine("")
            builder.AppendLine("Note: Company Logo should be place with the name of 'Logo.jpg'")
            Help.ShowPopup(btnWeightedBarcodePatternHelp, builder.ToString, Button3.PointToScreen(New Point(0, Button3.Height)))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unticking warehouses disables the logical shop name and clears it, so no stale name remains
    ''' once the feature is off.
    ''' </summary>
    Private Sub chkEnableWarehouse_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableWarehouse.CheckedChanged
        If chkEnableWarehouse.Checked = True Then
            txtLogicalShopName.Enabled = True
        Else
            txtLogicalShopName.Enabled = False
            txtLogicalShopName.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Every check-state change of multi-customer discount calls the customer type DAL to delete
    ''' its comments, and the returned message is not used.
    ''' </summary>
    Private Sub chkMultiCustomerDisc_CheckStateChanged(sender As Object, e As EventArgs) Handles chkMultiCustomerDisc.CheckStateChanged
        Dim StrMsg = New DAL.CustomerTypeDAL().Deletecomments()
    End Sub

    Private Sub txtCustAlterationSKU_Load(sender As Object, e As EventArgs) Handles txtCustAlterationSKU.Load

    End Sub

    ''' <summary>
    ''' Switches the form into click-for-help mode. The Help cursor itself is the flag that the
    ''' shared click handler below tests.
    ''' </summary>
    Private Sub BtnHelpText_Click(sender As Object, e As EventArgs) Handles BtnHelpText.Click
        Me.Cursor = Cursors.Help
    End Sub
    'txtStaticIP_Click for checkbox and lable click so as to change the control state not change the lable state
    Private Sub txtStaticIP_Click(sender As Object, e As EventArgs) Handles lblStaticIP.Click, txtStaticIP.Click,
        lblCurrencyCon.Click, txtCurrency.Click, chkVariableLength.Click, chkProductCodeOnly.Click, ddlDecimalQty.Click,
        lblDecimalQty.Click, chkOtherCode.Click, chkEnablePriceVAT.Click, chkDispPrdName.Click, ddlSTRPrint.Click,
        lblSTRPrint.Click, chkPrinterFriendly.Click, chkAllowNewSTR.Click, ddlProductHelp.Click,
        lblProductHelp.Click, chkShowDispatch.Click, chkDuplicateEntry.Click, ddlEntrySeq.Click,
        lblEntrySeq.Click, chkNegativeInvMsg.Click, chkClearSalesPerson.Click, chkEnableSalesPerson.Click, chkPrdPicture.Click,
        chkRetailPrice.Click, chkFOCConfig.Click, chkBatchExp.Click, lblNoOfInvoices.Click, txtNoOfInvoices.Click, txtCaption.Click,
        chkPrintPreview.Click, chkPrintInv.Click, chkPrintPrdName.Click, chkAssingInvNo.Click, chkSTRAutoProcess.Click, chkShowInvInPhysical.Click,
        cmbSupplier.Click, lblAssemblySupplier.Click, chkUniqueProductName.Click, chkUniqueOtherCode.Click, chkShowCutPieceDiscount.Click,
        lblAdjustmentLimit.Click, txtAdjustmentLimit.Click, chkSSL.Click, ChkInvoiceHeader.Click, ChkPrintProdCode.Click,
        lblWghtBarcodePattern.Click, txtWghtBarcodePattern.Click, ddlDefaultScanningMode.Click, lblDefaultScanningMode.Click,
        chkDistinctItemsInSales.Click, lblCustAlterationSKU.Click, lblCustOrderSKU.Click, mtxtCustAlterationSKU.Click, mtxtCustOrderSKU.Click,
        lblInvoiceCaption.Click, chkAllowUpdateAvgCost.Click, chkBlockNegInv.Click, chkSalesPersonRequire.Click, chkByPassAttributeCollection.Click,
        chkSTRAutoDispatch.Click, chkAllowGRNPosting.Click, lblProductAttributeSelection.Click, txtProductAttribute.Click,
        chkEnableTouchScreen.Click, chkEnableStockRefreshOnSales.Click, chkRestrictCostSales.Click, lblHONo.Click, txtHONumber.Click,
        lblSaleMsg.Click, txtSaleMessage.Click, dllPertroleumLineItems.Click, lblPetrolProdLineItem.Click, chkNumericPad.Click,
        lblWelCome.Click, cmbWelcomeScreen.Click, chkShowInvoiceLogo.Click, ddlDiscountMode.Click, lblDiscountMode.Click,
        chkEnableBatch.Click, chkDefultSaleUnit.Click, lblDefaultSaleUnit.Click, ddlDecimalValue.Click, lblDecimalValue.Click,
        chkBlockAdjustment.Click, chkShowMsgOnUpdate.Click, chkShowSaveConfirmMessage.Click, txtTouchScreenNotes.Click

        ' In help mode, a click shows help for the control instead of changing it. A CheckBox has
        ' already flipped its own state before Click is raised, so it is flipped back here. For
        ' example, a ticked box clicked in help mode becomes unticked, sees Unchecked here and is
        ' ticked again. Any CheckStateChanged handlers still run for both flips.
        If Me.Cursor = Cursors.Help Then
            Dim objControl As Control = DirectCast(sender, Control)
            ' The type test is an exact match, so only plain CheckBox controls are flipped back.
            If objControl.GetType Is GetType(CheckBox) Then
                Dim objCheckBox As CheckBox = DirectCast(objControl, CheckBox)
                If objCheckBox.CheckState = CheckState.Checked Then
                    objCheckBox.Checked = False
                Else
                    objCheckBox.Checked = True
                End If
            End If
            ' The cursor is reset before the help is shown, so each press of the help button
            ' covers one click only.
            Me.Cursor = Cursors.Default
            procShowHelp(objControl)
        End If
    End Sub

    ''' <summary>
    ''' A trailing backslash is appended to the chosen backup folder, so a file name can be added
    ''' straight onto the stored path.
    ''' </summary>
    Private Sub btnBackuplocation_Click(sender As Object, e As EventArgs) Handles btnBackuplocation.Click
        If BackupLocation.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtDefaultBackupPath.Text = BackupLocation.SelectedPath.ToString & "\"
        End If
    End Sub

    ''' <summary>
    ''' Touch screen notes accept only digits, the pipe separator and Backspace, so a value such as
    ''' "12|30" can be typed. Every other key is marked handled and never reaches the box.
    ''' </summary>
    Private Sub txtTouchScreenNotes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTouchScreenNotes.KeyPress
        Try
            '0-9 pipe backspace
            If e.KeyChar <> ChrW(Keys.Back) Then
                If e.KeyChar = "|"c Then
                    e.Handled = False
                Else
                    If Regex.IsMatch(e.KeyChar, "^\d$") = False Then
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Requiring a sales person also ticks sales-person entry. Unticking the requirement leaves
    ''' that option as it is.
    ''' </summary>
    Private Sub chkSalesPersonRequire_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSalesPersonRequire.CheckStateChanged
        Try
            If chkSalesPersonRequire.Checked = True Then
                chkEnableSalesPerson.Checked = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The numeric pad follows the touch screen option exactly, turning on and off with it.
    ''' </summary>
    Private Sub chkEnableTouchScreen_CheckStateChanged(sender As Object, e As EventArgs) Handles chkEnableTouchScreen.CheckStateChanged
        Try
            If chkEnableTouchScreen.Checked = True Then
                chkNumericPad.Checked = True
            Else
                chkNumericPad.Checked = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Allowing GRN posting also ticks average-cost updating. Unticking GRN posting does not untick
    ''' it.
    ''' </summary>
    Private Sub chkAllowGRNPosting_CheckStateChanged(sender As Object, e As EventArgs) Handles chkAllowGRNPosting.CheckStateChanged
        Try
            If chkAllowGRNPosting.Checked = True Then
                chkAllowUpdateAvgCost.Checked = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


End Class
