Partial Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form

    Friend WithEvents mtxtCustOrderSKU As System.Windows.Forms.TextBox
    Friend WithEvents lblInvoiceCaption As System.Windows.Forms.Label
    Friend WithEvents lblVariableProductCodeLength As System.Windows.Forms.Label
    Friend WithEvents txtVariableProductCodeLength As System.Windows.Forms.TextBox
    Friend WithEvents chkEnableCustomerBarcodes As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowUpdateAvgCost As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlockNegInv As System.Windows.Forms.CheckBox
    Friend WithEvents chkWelcomeScreenFlag As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesPersonRequire As System.Windows.Forms.CheckBox
    Friend WithEvents chkByPassAttributeCollection As System.Windows.Forms.CheckBox
    Friend WithEvents chkSTRAutoDispatch As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowGRNPosting As System.Windows.Forms.CheckBox
    Friend WithEvents lblProductAttributeSelection As System.Windows.Forms.Label
    Friend WithEvents txtProductAttribute As System.Windows.Forms.TextBox
    Friend WithEvents btnProductAttricuteSelectionHelp As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkEnableTouchScreen As System.Windows.Forms.CheckBox
    Friend WithEvents btnWeightedBarcodePatternHelp As System.Windows.Forms.Button
    Friend WithEvents chkEnableStockRefreshOnSales As System.Windows.Forms.CheckBox
    Friend WithEvents chkRestrictCostSales As System.Windows.Forms.CheckBox
    Friend WithEvents lblHONo As System.Windows.Forms.Label
    Friend WithEvents txtHONumber As System.Windows.Forms.TextBox
    Friend WithEvents lblSaleMsg As System.Windows.Forms.Label
    Friend WithEvents txtSaleMessage As System.Windows.Forms.TextBox
    Friend WithEvents chkMultiCustomerDisc As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeightedPrice As System.Windows.Forms.CheckBox
    Friend WithEvents dllPertroleumLineItems As System.Windows.Forms.ComboBox
    Friend WithEvents lblPetrolProdLineItem As System.Windows.Forms.Label
    Friend WithEvents chkNumericPad As System.Windows.Forms.CheckBox
    Friend WithEvents lblWelCome As System.Windows.Forms.Label
    Friend WithEvents cmbWelcomeScreen As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPOS_BasedLineItem As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents chkAutoUpdateAssemblyCostPrice As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowInvoiceLogo As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ddlDiscountMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblDiscountMode As System.Windows.Forms.Label
    Friend WithEvents cmbOpeningSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents lblOpeningSupplier As System.Windows.Forms.Label
    Friend WithEvents chkEnableBatch As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefultSaleUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefaultSaleUnit As System.Windows.Forms.Label
End Class
