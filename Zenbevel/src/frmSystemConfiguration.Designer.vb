Partial Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemConfiguration))
        Me.TabSysConfig = New System.Windows.Forms.TabControl
        Me.TabPgCompany = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkDataLogEntery = New System.Windows.Forms.CheckBox
        Me.btnBackuplocation = New System.Windows.Forms.Button
        Me.chkShowMsgOnUpdate = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtLogicalShopName = New System.Windows.Forms.TextBox
        Me.chkEnableWarehouse = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblWelCome = New System.Windows.Forms.Label
        Me.cmbWelcomeScreen = New System.Windows.Forms.ComboBox
        Me.lblHONo = New System.Windows.Forms.Label
        Me.txtHONumber = New System.Windows.Forms.TextBox
        Me.lblSaleMsg = New System.Windows.Forms.Label
        Me.txtSaleMessage = New System.Windows.Forms.TextBox
        Me.chkWelcomeScreenFlag = New System.Windows.Forms.CheckBox
        Me.cmbInputLanguage = New System.Windows.Forms.ComboBox
        Me.cmbDefaultLanguage = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblDefaultBackupPath = New System.Windows.Forms.Label
        Me.txtDefaultBackupPath = New System.Windows.Forms.TextBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.chkSSL = New System.Windows.Forms.CheckBox
        Me.lblServer = New System.Windows.Forms.Label
        Me.txtMailServer = New System.Windows.Forms.TextBox
        Me.cmbDateDisplay = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCurrencyCon = New System.Windows.Forms.Label
        Me.txtCurrency = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblStaticIP = New System.Windows.Forms.Label
        Me.lblLabelCompany = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtStaticIP = New System.Windows.Forms.TextBox
        Me.txtLabelComapny = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.TabPgProduct = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblOrderLineItem = New System.Windows.Forms.Label
        Me.ddlOrderLineItem = New System.Windows.Forms.ComboBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.chkBlockAdjustment = New System.Windows.Forms.CheckBox
        Me.lblSTRPrint = New System.Windows.Forms.Label
        Me.ddlSTRPrint = New System.Windows.Forms.ComboBox
        Me.chkAllowNewSTR = New System.Windows.Forms.CheckBox
        Me.chkShowDispatch = New System.Windows.Forms.CheckBox
        Me.chkSTRAutoProcess = New System.Windows.Forms.CheckBox
        Me.chkSTRAutoDispatch = New System.Windows.Forms.CheckBox
        Me.btnWeightedBarcodePatternHelp = New System.Windows.Forms.Button
        Me.btnProductAttricuteSelectionHelp = New System.Windows.Forms.Button
        Me.lblProductAttributeSelection = New System.Windows.Forms.Label
        Me.txtProductAttribute = New System.Windows.Forms.TextBox
        Me.chkByPassAttributeCollection = New System.Windows.Forms.CheckBox
        Me.mtxtCustAlterationSKU = New System.Windows.Forms.TextBox
        Me.mtxtCustOrderSKU = New System.Windows.Forms.TextBox
        Me.lblCustAlterationSKU = New System.Windows.Forms.Label
        Me.lblCustOrderSKU = New System.Windows.Forms.Label
        Me.txtCustAlterationSKU = New Zenbevel.uiCtrlProductCode
        Me.txtCustOrderSKU = New Zenbevel.uiCtrlProductCode
        Me.lblWghtBarcodePattern = New System.Windows.Forms.Label
        Me.txtWghtBarcodePattern = New System.Windows.Forms.TextBox
        Me.chkUniqueOtherCode = New System.Windows.Forms.CheckBox
        Me.chkUniqueProductName = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbRetailPriceMethodology = New System.Windows.Forms.ComboBox
        Me.cmbSupplier = New System.Windows.Forms.ComboBox
        Me.lblAssemblySupplier = New System.Windows.Forms.Label
        Me.chkShowInvInPhysical = New System.Windows.Forms.CheckBox
        Me.chkDuplicateEntry = New System.Windows.Forms.CheckBox
        Me.ddlProductHelp = New System.Windows.Forms.ComboBox
        Me.lblProductHelp = New System.Windows.Forms.Label
        Me.lblPrdVar5 = New System.Windows.Forms.Label
        Me.txtProdVar5 = New System.Windows.Forms.TextBox
        Me.lblPrdVar4 = New System.Windows.Forms.Label
        Me.txtProdVar4 = New System.Windows.Forms.TextBox
        Me.lblPrdVar3 = New System.Windows.Forms.Label
        Me.txtProdVar3 = New System.Windows.Forms.TextBox
        Me.lblPrdVar2 = New System.Windows.Forms.Label
        Me.txtProdVar2 = New System.Windows.Forms.TextBox
        Me.chkPrinterFriendly = New System.Windows.Forms.CheckBox
        Me.chkEnableMulSession = New System.Windows.Forms.CheckBox
        Me.chkAllowTrans = New System.Windows.Forms.CheckBox
        Me.lblPrdVar1 = New System.Windows.Forms.Label
        Me.txtProdVar1 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkAutoRefreshProduct = New System.Windows.Forms.CheckBox
        Me.ddlDecimalValue = New System.Windows.Forms.ComboBox
        Me.lblDecimalValue = New System.Windows.Forms.Label
        Me.chkAutoUpdateAssemblyCostPrice = New System.Windows.Forms.CheckBox
        Me.ChkPOS_BasedLineItem = New System.Windows.Forms.CheckBox
        Me.chkEnableCustomerBarcodes = New System.Windows.Forms.CheckBox
        Me.lblVariableProductCodeLength = New System.Windows.Forms.Label
        Me.txtVariableProductCodeLength = New System.Windows.Forms.TextBox
        Me.ddlDecimalQty = New System.Windows.Forms.ComboBox
        Me.lblDecimalQty = New System.Windows.Forms.Label
        Me.chkOtherCode = New System.Windows.Forms.CheckBox
        Me.chkEnablePriceVAT = New System.Windows.Forms.CheckBox
        Me.chkDispPrdName = New System.Windows.Forms.CheckBox
        Me.ddlProductCodeDataType = New System.Windows.Forms.ComboBox
        Me.lblPrdCodeDataType = New System.Windows.Forms.Label
        Me.lblProductNoLength = New System.Windows.Forms.Label
        Me.txtProductNoLength = New System.Windows.Forms.TextBox
        Me.chkVariableLength = New System.Windows.Forms.CheckBox
        Me.chkProductCodeOnly = New System.Windows.Forms.CheckBox
        Me.cmbOpeningSupplier = New System.Windows.Forms.ComboBox
        Me.lblOpeningSupplier = New System.Windows.Forms.Label
        Me.TabPgPrdBarCode = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.picBarCode = New System.Windows.Forms.PictureBox
        Me.lblLeftMargin = New System.Windows.Forms.Label
        Me.txtLeftMargin = New System.Windows.Forms.TextBox
        Me.lblTopMargin = New System.Windows.Forms.Label
        Me.txtTopMargin = New System.Windows.Forms.TextBox
        Me.chkSetActive = New System.Windows.Forms.CheckBox
        Me.TabPgSalePur = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chkWeightedPrice = New System.Windows.Forms.CheckBox
        Me.chkAllowGRNPosting = New System.Windows.Forms.CheckBox
        Me.chkAllowUpdateAvgCost = New System.Windows.Forms.CheckBox
        Me.chkRetailPrice = New System.Windows.Forms.CheckBox
        Me.ddlAccountType = New System.Windows.Forms.ComboBox
        Me.lblAccountType = New System.Windows.Forms.Label
        Me.chkPOSBaseAccounting = New System.Windows.Forms.CheckBox
        Me.chkEditableProductDiscount = New System.Windows.Forms.CheckBox
        Me.chkEditablePrice = New System.Windows.Forms.CheckBox
        Me.lblNegativeCount = New System.Windows.Forms.Label
        Me.txtNegativeCount = New System.Windows.Forms.TextBox
        Me.chkAttributReport = New System.Windows.Forms.CheckBox
        Me.chkInvSearchRepShop = New System.Windows.Forms.CheckBox
        Me.lblNegativeCount_Rep = New System.Windows.Forms.Label
        Me.chkFOCConfig = New System.Windows.Forms.CheckBox
        Me.txtNegativeCount_Rep = New System.Windows.Forms.TextBox
        Me.chkBatchExp = New System.Windows.Forms.CheckBox
        Me.chkNewPOS = New System.Windows.Forms.CheckBox
        Me.chkResetPassword = New System.Windows.Forms.CheckBox
        Me.chkSplitInv = New System.Windows.Forms.CheckBox
        Me.chkHoldingInv = New System.Windows.Forms.CheckBox
        Me.chkPrintInvNo = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chkDefualtFocus = New System.Windows.Forms.ComboBox
        Me.lblFocusOnScreen = New System.Windows.Forms.Label
        Me.chkAutoholding = New System.Windows.Forms.CheckBox
        Me.ddlTouchScreenButton = New System.Windows.Forms.ComboBox
        Me.lblTouchScreenNotes = New System.Windows.Forms.Label
        Me.lblTouchScreenButton = New System.Windows.Forms.Label
        Me.chkDefultSaleUnit = New System.Windows.Forms.ComboBox
        Me.lblDefaultSaleUnit = New System.Windows.Forms.Label
        Me.chkShowSaveConfirmMessage = New System.Windows.Forms.CheckBox
        Me.chkEnableBatch = New System.Windows.Forms.CheckBox
        Me.ddlDiscountMode = New System.Windows.Forms.ComboBox
        Me.lblDiscountMode = New System.Windows.Forms.Label
        Me.chkNumericPad = New System.Windows.Forms.CheckBox
        Me.dllPertroleumLineItems = New System.Windows.Forms.ComboBox
        Me.lblPetrolProdLineItem = New System.Windows.Forms.Label
        Me.chkRestrictCostSales = New System.Windows.Forms.CheckBox
        Me.chkEnableStockRefreshOnSales = New System.Windows.Forms.CheckBox
        Me.chkEnableTouchScreen = New System.Windows.Forms.CheckBox
        Me.chkSalesPersonRequire = New System.Windows.Forms.CheckBox
        Me.chkBlockNegInv = New System.Windows.Forms.CheckBox
        Me.chkDistinctItemsInSales = New System.Windows.Forms.CheckBox
        Me.ddlDefaultScanningMode = New System.Windows.Forms.ComboBox
        Me.lblDefaultScanningMode = New System.Windows.Forms.Label
        Me.lblAdjustmentLimit = New System.Windows.Forms.Label
        Me.txtTouchScreenNotes = New System.Windows.Forms.TextBox
        Me.txtAdjustmentLimit = New System.Windows.Forms.TextBox
        Me.chkShowCutPieceDiscount = New System.Windows.Forms.CheckBox
        Me.chkClearSalesPerson = New System.Windows.Forms.CheckBox
        Me.chkEnableSalesPerson = New System.Windows.Forms.CheckBox
        Me.chkPrdPicture = New System.Windows.Forms.CheckBox
        Me.ddlEntrySeq = New System.Windows.Forms.ComboBox
        Me.lblEntrySeq = New System.Windows.Forms.Label
        Me.chkNegativeInvMsg = New System.Windows.Forms.CheckBox
        Me.TabPgInvoice = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.chkShowInvoiceLogo = New System.Windows.Forms.CheckBox
        Me.lblInvoiceCaption = New System.Windows.Forms.Label
        Me.ChkInvoiceHeader = New System.Windows.Forms.CheckBox
        Me.ChkPrintProdCode = New System.Windows.Forms.CheckBox
        Me.chkPrintPreview = New System.Windows.Forms.CheckBox
        Me.chkPrintInv = New System.Windows.Forms.CheckBox
        Me.chkPrintPrdName = New System.Windows.Forms.CheckBox
        Me.chkSqlInvoice = New System.Windows.Forms.CheckBox
        Me.chkAssingInvNo = New System.Windows.Forms.CheckBox
        Me.grpInvoiceFooter = New System.Windows.Forms.GroupBox
        Me.txtInvFooter = New System.Windows.Forms.TextBox
        Me.lblNoOfInvoices = New System.Windows.Forms.Label
        Me.txtNoOfInvoices = New System.Windows.Forms.TextBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.TabPgCustomerClub = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.chkMultiCustomerDisc = New System.Windows.Forms.CheckBox
        Me.chkVisibleCustInfo = New System.Windows.Forms.CheckBox
        Me.picSignature = New System.Windows.Forms.PictureBox
        Me.btnSignature = New System.Windows.Forms.Button
        Me.lblCardSignautre = New System.Windows.Forms.Label
        Me.lblCustomerCardExp = New System.Windows.Forms.Label
        Me.txtCardSignature = New System.Windows.Forms.TextBox
        Me.dtpCardExpiry = New System.Windows.Forms.DateTimePicker
        Me.chkEnableSimpleCustInfo = New System.Windows.Forms.CheckBox
        Me.chkAllowCustomer = New System.Windows.Forms.CheckBox
        Me.chkCustomerLedger = New System.Windows.Forms.CheckBox
        Me.chkCustomerClub = New System.Windows.Forms.CheckBox
        Me.chkCustomerCardSecurity = New System.Windows.Forms.CheckBox
        Me.grpSignature = New System.Windows.Forms.GroupBox
        Me.lblMembershipFee = New System.Windows.Forms.Label
        Me.txtMemberShipFee = New System.Windows.Forms.TextBox
        Me.lblRenewalFee = New System.Windows.Forms.Label
        Me.txtRenewalFee = New System.Windows.Forms.TextBox
        Me.TabPgExtDevice = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.ddlMobileSMS = New System.Windows.Forms.ComboBox
        Me.chkMobileSMS = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpCashDrawer = New System.Windows.Forms.GroupBox
        Me.ddlCashDrawerPort = New System.Windows.Forms.ComboBox
        Me.chkCashDrawer = New System.Windows.Forms.CheckBox
        Me.lblCashPort = New System.Windows.Forms.Label
        Me.grpDisplayUnit = New System.Windows.Forms.GroupBox
        Me.ddlCusotmerDisplay = New System.Windows.Forms.ComboBox
        Me.chkDisplayUnit = New System.Windows.Forms.CheckBox
        Me.lblCustomerDisplay = New System.Windows.Forms.Label
        Me.TabPgGL = New System.Windows.Forms.TabPage
        Me.grpGLMapping = New System.Windows.Forms.GroupBox
        Me.lblSupplierAccTitle = New System.Windows.Forms.Label
        Me.lblCustomerAccTitle = New System.Windows.Forms.Label
        Me.UiCtrlGLSupplierAccHead = New Zenbevel.uiCtrlGLAccount
        Me.lblSupplierAccHead = New System.Windows.Forms.Label
        Me.UiCtrlGLCustomerAccHead = New Zenbevel.uiCtrlGLAccount
        Me.lblCustomerAccHead = New System.Windows.Forms.Label
        Me.chkCreateCusSupinGLtoo = New System.Windows.Forms.CheckBox
        Me.grpTaxes = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkCustomerReceipt = New System.Windows.Forms.CheckBox
        Me.txtITaxCustomer = New Zenbevel.uiCtrlGLAccount
        Me.txtITaxVendor = New Zenbevel.uiCtrlGLAccount
        Me.txtSTaxCustomer = New Zenbevel.uiCtrlGLAccount
        Me.txtSTaxVendor = New Zenbevel.uiCtrlGLAccount
        Me.lblITaxCustomer = New System.Windows.Forms.Label
        Me.lblITaxVendor = New System.Windows.Forms.Label
        Me.lblSTaxCustomer = New System.Windows.Forms.Label
        Me.lblSTaxVendor = New System.Windows.Forms.Label
        Me.grpExpense = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtOtherExp = New Zenbevel.uiCtrlGLAccount
        Me.txtFreightExp = New Zenbevel.uiCtrlGLAccount
        Me.txtLoadingExp = New Zenbevel.uiCtrlGLAccount
        Me.lblOtherExp = New System.Windows.Forms.Label
        Me.lblFreightExp = New System.Windows.Forms.Label
        Me.lblLoadingExp = New System.Windows.Forms.Label
        Me.grpSystem = New System.Windows.Forms.GroupBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.lblGLIntegrationDate = New System.Windows.Forms.Label
        Me.ddlCompany = New System.Windows.Forms.ComboBox
        Me.dtpGLIntegration = New System.Windows.Forms.DateTimePicker
        Me.chkGLIntegration = New System.Windows.Forms.CheckBox
        Me.grpLineItem = New System.Windows.Forms.GroupBox
        Me.lblSaleValueAccount = New System.Windows.Forms.Label
        Me.txtStockValueAcc = New Zenbevel.uiCtrlGLAccount
        Me.lblStockValAcc = New System.Windows.Forms.Label
        Me.chkLineItemWise = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.CheckBox17 = New System.Windows.Forms.CheckBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.CheckBox18 = New System.Windows.Forms.CheckBox
        Me.CheckBox19 = New System.Windows.Forms.CheckBox
        Me.dlgSignature = New System.Windows.Forms.OpenFileDialog
        Me.BtnHelpText = New System.Windows.Forms.Button
        Me.BackupLocation = New System.Windows.Forms.FolderBrowserDialog
        Me.chkPackQty = New System.Windows.Forms.CheckBox
        Me.TabSysConfig.SuspendLayout()
        Me.TabPgCompany.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPgProduct.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPgPrdBarCode.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgSalePur.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPgInvoice.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.grpInvoiceFooter.SuspendLayout()
        Me.TabPgCustomerClub.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.picSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgExtDevice.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.grpCashDrawer.SuspendLayout()
        Me.grpDisplayUnit.SuspendLayout()
        Me.TabPgGL.SuspendLayout()
        Me.grpGLMapping.SuspendLayout()
        Me.grpTaxes.SuspendLayout()
        Me.grpExpense.SuspendLayout()
        Me.grpSystem.SuspendLayout()
        Me.grpLineItem.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSysConfig
        '
        Me.TabSysConfig.Controls.Add(Me.TabPgCompany)
        Me.TabSysConfig.Controls.Add(Me.TabPgProduct)
        Me.TabSysConfig.Controls.Add(Me.TabPgPrdBarCode)
        Me.TabSysConfig.Controls.Add(Me.TabPgSalePur)
        Me.TabSysConfig.Controls.Add(Me.TabPgInvoice)
        Me.TabSysConfig.Controls.Add(Me.TabPgCustomerClub)
        Me.TabSysConfig.Controls.Add(Me.TabPgExtDevice)
        Me.TabSysConfig.Controls.Add(Me.TabPgGL)
        Me.TabSysConfig.Location = New System.Drawing.Point(0, 1)
        Me.TabSysConfig.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSysConfig.Name = "TabSysConfig"
        Me.TabSysConfig.Padding = New System.Drawing.Point(0, 0)
        Me.TabSysConfig.SelectedIndex = 0
        Me.TabSysConfig.Size = New System.Drawing.Size(1028, 544)
        Me.TabSysConfig.TabIndex = 2
        '
        'TabPgCompany
        '
        Me.TabPgCompany.Controls.Add(Me.GroupBox1)
        Me.TabPgCompany.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCompany.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCompany.Name = "TabPgCompany"
        Me.TabPgCompany.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgCompany.TabIndex = 0
        Me.TabPgCompany.Text = "Company Info"
        Me.TabPgCompany.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPackQty)
        Me.GroupBox1.Controls.Add(Me.chkDataLogEntery)
        Me.GroupBox1.Controls.Add(Me.btnBackuplocation)
        Me.GroupBox1.Controls.Add(Me.chkShowMsgOnUpdate)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.txtLogicalShopName)
        Me.GroupBox1.Controls.Add(Me.chkEnableWarehouse)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblWelCome)
        Me.GroupBox1.Controls.Add(Me.cmbWelcomeScreen)
        Me.GroupBox1.Controls.Add(Me.lblHONo)
        Me.GroupBox1.Controls.Add(Me.txtHONumber)
        Me.GroupBox1.Controls.Add(Me.lblSaleMsg)
        Me.GroupBox1.Controls.Add(Me.txtSaleMessage)
        Me.GroupBox1.Controls.Add(Me.chkWelcomeScreenFlag)
        Me.GroupBox1.Controls.Add(Me.cmbInputLanguage)
        Me.GroupBox1.Controls.Add(Me.cmbDefaultLanguage)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lblDefaultBackupPath)
        Me.GroupBox1.Controls.Add(Me.txtDefaultBackupPath)
        Me.GroupBox1.Controls.Add(Me.GroupBox11)
        Me.GroupBox1.Controls.Add(Me.cmbDateDisplay)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblCurrencyCon)
        Me.GroupBox1.Controls.Add(Me.txtCurrency)
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.lblStaticIP)
        Me.GroupBox1.Controls.Add(Me.lblLabelCompany)
        Me.GroupBox1.Controls.Add(Me.txtAddress)
        Me.GroupBox1.Controls.Add(Me.txtStaticIP)
        Me.GroupBox1.Controls.Add(Me.txtLabelComapny)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1010, 523)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'chkDataLogEntery
        '
        Me.chkDataLogEntery.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDataLogEntery.Location = New System.Drawing.Point(523, 267)
        Me.chkDataLogEntery.Name = "chkDataLogEntery"
        Me.chkDataLogEntery.Size = New System.Drawing.Size(159, 24)
        Me.chkDataLogEntery.TabIndex = 55
        Me.chkDataLogEntery.Tag = "DataLogEntery"
        Me.chkDataLogEntery.Text = "Data Log Entry"
        Me.chkDataLogEntery.UseVisualStyleBackColor = True
        '
        'btnBackuplocation
        '
        Me.btnBackuplocation.Location = New System.Drawing.Point(418, 241)
        Me.btnBackuplocation.Name = "btnBackuplocation"
        Me.btnBackuplocation.Size = New System.Drawing.Size(27, 23)
        Me.btnBackuplocation.TabIndex = 54
        Me.btnBackuplocation.Tag = "HideText"
        Me.btnBackuplocation.Text = "---"
        Me.btnBackuplocation.UseVisualStyleBackColor = True
        '
        'chkShowMsgOnUpdate
        '
        Me.chkShowMsgOnUpdate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowMsgOnUpdate.Location = New System.Drawing.Point(6, 490)
        Me.chkShowMsgOnUpdate.Name = "chkShowMsgOnUpdate"
        Me.chkShowMsgOnUpdate.Size = New System.Drawing.Size(209, 24)
        Me.chkShowMsgOnUpdate.TabIndex = 53
        Me.chkShowMsgOnUpdate.Tag = "ShowUpdateMessege"
        Me.chkShowMsgOnUpdate.Text = "Show Confirm Message After Update"
        Me.chkShowMsgOnUpdate.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(7, 467)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(136, 15)
        Me.Label21.TabIndex = 52
        Me.Label21.Text = "Logical Shop Name"
        '
        'txtLogicalShopName
        '
        Me.txtLogicalShopName.Location = New System.Drawing.Point(200, 464)
        Me.txtLogicalShopName.MaxLength = 250
        Me.txtLogicalShopName.Name = "txtLogicalShopName"
        Me.txtLogicalShopName.Size = New System.Drawing.Size(212, 20)
        Me.txtLogicalShopName.TabIndex = 51
        Me.txtLogicalShopName.Tag = "LogicalShopName"
        '
        'chkEnableWarehouse
        '
        Me.chkEnableWarehouse.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableWarehouse.Location = New System.Drawing.Point(7, 437)
        Me.chkEnableWarehouse.Name = "chkEnableWarehouse"
        Me.chkEnableWarehouse.Size = New System.Drawing.Size(208, 24)
        Me.chkEnableWarehouse.TabIndex = 50
        Me.chkEnableWarehouse.Tag = "EnableWarehouseManagement"
        Me.chkEnableWarehouse.Text = "Enable Warehouse Management"
        Me.chkEnableWarehouse.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageKey = "Help.ico"
        Me.Button2.ImageList = Me.ImageList1
        Me.Button2.Location = New System.Drawing.Point(414, 409)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(20, 20)
        Me.Button2.TabIndex = 49
        Me.Button2.TabStop = False
        Me.Button2.Tag = "HideText"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "helpSmall.ico")
        Me.ImageList1.Images.SetKeyName(1, "Help.ico")
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageKey = "Help.ico"
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(414, 350)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(20, 20)
        Me.Button1.TabIndex = 48
        Me.Button1.TabStop = False
        Me.Button1.Tag = "HideText"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblWelCome
        '
        Me.lblWelCome.Location = New System.Drawing.Point(6, 325)
        Me.lblWelCome.Name = "lblWelCome"
        Me.lblWelCome.Size = New System.Drawing.Size(136, 15)
        Me.lblWelCome.TabIndex = 28
        Me.lblWelCome.Text = "Welcome screen"
        '
        'cmbWelcomeScreen
        '
        Me.cmbWelcomeScreen.AccessibleDescription = "Text"
        Me.cmbWelcomeScreen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWelcomeScreen.FormattingEnabled = True
        Me.cmbWelcomeScreen.Items.AddRange(New Object() {"MMM/dd/yyyy", "dd/MMM/yyyy", "dd/MM/yyyy", "MM/dd/yyyy"})
        Me.cmbWelcomeScreen.Location = New System.Drawing.Point(200, 323)
        Me.cmbWelcomeScreen.Name = "cmbWelcomeScreen"
        Me.cmbWelcomeScreen.Size = New System.Drawing.Size(212, 21)
        Me.cmbWelcomeScreen.TabIndex = 27
        Me.cmbWelcomeScreen.Tag = "WelcomeScreen"
        '
        'lblHONo
        '
        Me.lblHONo.Location = New System.Drawing.Point(7, 409)
        Me.lblHONo.Name = "lblHONo"
        Me.lblHONo.Size = New System.Drawing.Size(100, 15)
        Me.lblHONo.TabIndex = 26
        Me.lblHONo.Text = "HO #"
        '
        'txtHONumber
        '
        Me.txtHONumber.Location = New System.Drawing.Point(200, 409)
        Me.txtHONumber.MaxLength = 15
        Me.txtHONumber.Name = "txtHONumber"
        Me.txtHONumber.Size = New System.Drawing.Size(212, 20)
        Me.txtHONumber.TabIndex = 25
        Me.txtHONumber.Tag = "HO_Number"
        '
        'lblSaleMsg
        '
        Me.lblSaleMsg.Location = New System.Drawing.Point(7, 353)
        Me.lblSaleMsg.Name = "lblSaleMsg"
        Me.lblSaleMsg.Size = New System.Drawing.Size(100, 15)
        Me.lblSaleMsg.TabIndex = 24
        Me.lblSaleMsg.Text = "Sale Message"
        '
        'txtSaleMessage
        '
        Me.txtSaleMessage.Location = New System.Drawing.Point(200, 350)
        Me.txtSaleMessage.MaxLength = 150
        Me.txtSaleMessage.Multiline = True
        Me.txtSaleMessage.Name = "txtSaleMessage"
        Me.txtSaleMessage.Size = New System.Drawing.Size(212, 53)
        Me.txtSaleMessage.TabIndex = 23
        Me.txtSaleMessage.Tag = "Sale_Message"
        '
        'chkWelcomeScreenFlag
        '
        Me.chkWelcomeScreenFlag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWelcomeScreenFlag.Location = New System.Drawing.Point(605, 377)
        Me.chkWelcomeScreenFlag.Name = "chkWelcomeScreenFlag"
        Me.chkWelcomeScreenFlag.Size = New System.Drawing.Size(159, 24)
        Me.chkWelcomeScreenFlag.TabIndex = 21
        Me.chkWelcomeScreenFlag.Tag = ""
        Me.chkWelcomeScreenFlag.Text = "Enable Welcome screen"
        Me.chkWelcomeScreenFlag.UseVisualStyleBackColor = True
        Me.chkWelcomeScreenFlag.Visible = False
        '
        'cmbInputLanguage
        '
        Me.cmbInputLanguage.AccessibleDescription = "Text"
        Me.cmbInputLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInputLanguage.FormattingEnabled = True
        Me.cmbInputLanguage.Items.AddRange(New Object() {"MMM/dd/yyyy", "dd/MMM/yyyy", "dd/MM/yyyy", "MM/dd/yyyy"})
        Me.cmbInputLanguage.Location = New System.Drawing.Point(200, 296)
        Me.cmbInputLanguage.Name = "cmbInputLanguage"
        Me.cmbInputLanguage.Size = New System.Drawing.Size(212, 21)
        Me.cmbInputLanguage.TabIndex = 20
        Me.cmbInputLanguage.Tag = "InputLanguage"
        Me.cmbInputLanguage.Visible = False
        '
        'cmbDefaultLanguage
        '
        Me.cmbDefaultLanguage.AccessibleDescription = "Text"
        Me.cmbDefaultLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefaultLanguage.FormattingEnabled = True
        Me.cmbDefaultLanguage.Items.AddRange(New Object() {"MMM/dd/yyyy", "dd/MMM/yyyy", "dd/MM/yyyy", "MM/dd/yyyy"})
        Me.cmbDefaultLanguage.Location = New System.Drawing.Point(200, 269)
        Me.cmbDefaultLanguage.Name = "cmbDefaultLanguage"
        Me.cmbDefaultLanguage.Size = New System.Drawing.Size(212, 21)
        Me.cmbDefaultLanguage.TabIndex = 19
        Me.cmbDefaultLanguage.Tag = "SystemLanguage"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(7, 272)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(136, 15)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Default Language"
        '
        'lblDefaultBackupPath
        '
        Me.lblDefaultBackupPath.Location = New System.Drawing.Point(7, 246)
        Me.lblDefaultBackupPath.Name = "lblDefaultBackupPath"
        Me.lblDefaultBackupPath.Size = New System.Drawing.Size(136, 15)
        Me.lblDefaultBackupPath.TabIndex = 16
        Me.lblDefaultBackupPath.Text = "Default Backup Location"
        '
        'txtDefaultBackupPath
        '
        Me.txtDefaultBackupPath.Location = New System.Drawing.Point(200, 243)
        Me.txtDefaultBackupPath.MaxLength = 250
        Me.txtDefaultBackupPath.Name = "txtDefaultBackupPath"
        Me.txtDefaultBackupPath.Size = New System.Drawing.Size(212, 20)
        Me.txtDefaultBackupPath.TabIndex = 15
        Me.txtDefaultBackupPath.Tag = "Default_Backup_Location"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.lblPassword)
        Me.GroupBox11.Controls.Add(Me.txtPassword)
        Me.GroupBox11.Controls.Add(Me.lblUserName)
        Me.GroupBox11.Controls.Add(Me.txtUserName)
        Me.GroupBox11.Controls.Add(Me.lblEmail)
        Me.GroupBox11.Controls.Add(Me.txtEmail)
        Me.GroupBox11.Controls.Add(Me.chkSSL)
        Me.GroupBox11.Controls.Add(Me.lblServer)
        Me.GroupBox11.Controls.Add(Me.txtMailServer)
        Me.GroupBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox11.Location = New System.Drawing.Point(504, 9)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(417, 236)
        Me.GroupBox11.TabIndex = 14
        Me.GroupBox11.TabStop = False
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(16, 104)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(100, 15)
        Me.lblPassword.TabIndex = 25
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(176, 101)
        Me.txtPassword.MaxLength = 100
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(124)
        Me.txtPassword.Size = New System.Drawing.Size(212, 20)
        Me.txtPassword.TabIndex = 13
        Me.txtPassword.Tag = "MailServerPassword"
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(16, 78)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(100, 15)
        Me.lblUserName.TabIndex = 23
        Me.lblUserName.Text = "User Name:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(176, 75)
        Me.txtUserName.MaxLength = 100
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(212, 20)
        Me.txtUserName.TabIndex = 12
        Me.txtUserName.Tag = "MailServerUser"
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(16, 51)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 15)
        Me.lblEmail.TabIndex = 21
        Me.lblEmail.Text = "Email Address:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(176, 48)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(212, 20)
        Me.txtEmail.TabIndex = 11
        Me.txtEmail.Tag = "EMailFromAddress"
        '
        'chkSSL
        '
        Me.chkSSL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSSL.Location = New System.Drawing.Point(16, 127)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(175, 24)
        Me.chkSSL.TabIndex = 16
        Me.chkSSL.Tag = "MailServerSSL"
        Me.chkSSL.Text = "Enable SSL"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(16, 25)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(154, 17)
        Me.lblServer.TabIndex = 9
        Me.lblServer.Text = "Outgoing Mail Server (SMTP):"
        '
        'txtMailServer
        '
        Me.txtMailServer.Location = New System.Drawing.Point(176, 22)
        Me.txtMailServer.MaxLength = 100
        Me.txtMailServer.Name = "txtMailServer"
        Me.txtMailServer.Size = New System.Drawing.Size(212, 20)
        Me.txtMailServer.TabIndex = 9
        Me.txtMailServer.Tag = "Pop3Server"
        '
        'cmbDateDisplay
        '
        Me.cmbDateDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDateDisplay.FormattingEnabled = True
        Me.cmbDateDisplay.Items.AddRange(New Object() {"MMM/dd/yyyy", "dd/MMM/yyyy", "dd/MM/yyyy", "MM/dd/yyyy"})
        Me.cmbDateDisplay.Location = New System.Drawing.Point(200, 215)
        Me.cmbDateDisplay.Name = "cmbDateDisplay"
        Me.cmbDateDisplay.Size = New System.Drawing.Size(212, 21)
        Me.cmbDateDisplay.TabIndex = 13
        Me.cmbDateDisplay.Tag = "DisplayDateFormat"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(7, 215)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Date Display Format"
        '
        'lblCurrencyCon
        '
        Me.lblCurrencyCon.Location = New System.Drawing.Point(7, 189)
        Me.lblCurrencyCon.Name = "lblCurrencyCon"
        Me.lblCurrencyCon.Size = New System.Drawing.Size(122, 15)
        Me.lblCurrencyCon.TabIndex = 10
        Me.lblCurrencyCon.Text = "Currency Con Factor"
        '
        'txtCurrency
        '
        Me.txtCurrency.Location = New System.Drawing.Point(200, 189)
        Me.txtCurrency.MaxLength = 15
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Size = New System.Drawing.Size(212, 20)
        Me.txtCurrency.TabIndex = 4
        Me.txtCurrency.Tag = "currencyConFeator"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(7, 74)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 15)
        Me.lblAddress.TabIndex = 8
        Me.lblAddress.Text = "Address"
        '
        'lblStaticIP
        '
        Me.lblStaticIP.Location = New System.Drawing.Point(7, 163)
        Me.lblStaticIP.Name = "lblStaticIP"
        Me.lblStaticIP.Size = New System.Drawing.Size(100, 15)
        Me.lblStaticIP.TabIndex = 7
        Me.lblStaticIP.Text = "Static IP"
        '
        'lblLabelCompany
        '
        Me.lblLabelCompany.Location = New System.Drawing.Point(7, 45)
        Me.lblLabelCompany.Name = "lblLabelCompany"
        Me.lblLabelCompany.Size = New System.Drawing.Size(120, 15)
        Me.lblLabelCompany.TabIndex = 6
        Me.lblLabelCompany.Text = "Label Company Name"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(200, 71)
        Me.txtAddress.MaxLength = 150
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(212, 86)
        Me.txtAddress.TabIndex = 2
        Me.txtAddress.Tag = "Company_Address"
        '
        'txtStaticIP
        '
        Me.txtStaticIP.Location = New System.Drawing.Point(200, 163)
        Me.txtStaticIP.MaxLength = 15
        Me.txtStaticIP.Name = "txtStaticIP"
        Me.txtStaticIP.Size = New System.Drawing.Size(212, 20)
        Me.txtStaticIP.TabIndex = 3
        Me.txtStaticIP.Tag = "StaticIP"
        '
        'txtLabelComapny
        '
        Me.txtLabelComapny.Location = New System.Drawing.Point(200, 45)
        Me.txtLabelComapny.MaxLength = 50
        Me.txtLabelComapny.Name = "txtLabelComapny"
        Me.txtLabelComapny.Size = New System.Drawing.Size(212, 20)
        Me.txtLabelComapny.TabIndex = 1
        Me.txtLabelComapny.Tag = "Label_Company_Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(200, 19)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(212, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.Tag = "Invoice_Company_Name"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(7, 20)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Company Name"
        '
        'TabPgProduct
        '
        Me.TabPgProduct.Controls.Add(Me.GroupBox3)
        Me.TabPgProduct.Controls.Add(Me.GroupBox2)
        Me.TabPgProduct.Location = New System.Drawing.Point(4, 22)
        Me.TabPgProduct.Name = "TabPgProduct"
        Me.TabPgProduct.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgProduct.TabIndex = 1
        Me.TabPgProduct.Text = "Product"
        Me.TabPgProduct.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblOrderLineItem)
        Me.GroupBox3.Controls.Add(Me.ddlOrderLineItem)
        Me.GroupBox3.Controls.Add(Me.GroupBox12)
        Me.GroupBox3.Controls.Add(Me.btnWeightedBarcodePatternHelp)
        Me.GroupBox3.Controls.Add(Me.btnProductAttricuteSelectionHelp)
        Me.GroupBox3.Controls.Add(Me.lblProductAttributeSelection)
        Me.GroupBox3.Controls.Add(Me.txtProductAttribute)
        Me.GroupBox3.Controls.Add(Me.chkByPassAttributeCollection)
        Me.GroupBox3.Controls.Add(Me.mtxtCustAlterationSKU)
        Me.GroupBox3.Controls.Add(Me.mtxtCustOrderSKU)
        Me.GroupBox3.Controls.Add(Me.lblCustAlterationSKU)
        Me.GroupBox3.Controls.Add(Me.lblCustOrderSKU)
        Me.GroupBox3.Controls.Add(Me.txtCustAlterationSKU)
        Me.GroupBox3.Controls.Add(Me.txtCustOrderSKU)
        Me.GroupBox3.Controls.Add(Me.lblWghtBarcodePattern)
        Me.GroupBox3.Controls.Add(Me.txtWghtBarcodePattern)
        Me.GroupBox3.Controls.Add(Me.chkUniqueOtherCode)
        Me.GroupBox3.Controls.Add(Me.chkUniqueProductName)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cmbRetailPriceMethodology)
        Me.GroupBox3.Controls.Add(Me.cmbSupplier)
        Me.GroupBox3.Controls.Add(Me.lblAssemblySupplier)
        Me.GroupBox3.Controls.Add(Me.chkShowInvInPhysical)
        Me.GroupBox3.Controls.Add(Me.chkDuplicateEntry)
        Me.GroupBox3.Controls.Add(Me.ddlProductHelp)
        Me.GroupBox3.Controls.Add(Me.lblProductHelp)
        Me.GroupBox3.Controls.Add(Me.lblPrdVar5)
        Me.GroupBox3.Controls.Add(Me.txtProdVar5)
        Me.GroupBox3.Controls.Add(Me.lblPrdVar4)
        Me.GroupBox3.Controls.Add(Me.txtProdVar4)
        Me.GroupBox3.Controls.Add(Me.lblPrdVar3)
        Me.GroupBox3.Controls.Add(Me.txtProdVar3)
        Me.GroupBox3.Controls.Add(Me.lblPrdVar2)
        Me.GroupBox3.Controls.Add(Me.txtProdVar2)
        Me.GroupBox3.Controls.Add(Me.chkPrinterFriendly)
        Me.GroupBox3.Controls.Add(Me.chkEnableMulSession)
        Me.GroupBox3.Controls.Add(Me.chkAllowTrans)
        Me.GroupBox3.Controls.Add(Me.lblPrdVar1)
        Me.GroupBox3.Controls.Add(Me.txtProdVar1)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(3, 182)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1014, 343)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'lblOrderLineItem
        '
        Me.lblOrderLineItem.Location = New System.Drawing.Point(10, 281)
        Me.lblOrderLineItem.Name = "lblOrderLineItem"
        Me.lblOrderLineItem.Size = New System.Drawing.Size(146, 15)
        Me.lblOrderLineItem.TabIndex = 50
        Me.lblOrderLineItem.Text = "Order && Alteration Line Item"
        '
        'ddlOrderLineItem
        '
        Me.ddlOrderLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlOrderLineItem.FormattingEnabled = True
        Me.ddlOrderLineItem.Location = New System.Drawing.Point(176, 278)
        Me.ddlOrderLineItem.Name = "ddlOrderLineItem"
        Me.ddlOrderLineItem.Size = New System.Drawing.Size(212, 21)
        Me.ddlOrderLineItem.TabIndex = 49
        Me.ddlOrderLineItem.Tag = "OrderAlterationLineItem"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.chkBlockAdjustment)
        Me.GroupBox12.Controls.Add(Me.lblSTRPrint)
        Me.GroupBox12.Controls.Add(Me.ddlSTRPrint)
        Me.GroupBox12.Controls.Add(Me.chkAllowNewSTR)
        Me.GroupBox12.Controls.Add(Me.chkShowDispatch)
        Me.GroupBox12.Controls.Add(Me.chkSTRAutoProcess)
        Me.GroupBox12.Controls.Add(Me.chkSTRAutoDispatch)
        Me.GroupBox12.Location = New System.Drawing.Point(418, 214)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(565, 111)
        Me.GroupBox12.TabIndex = 48
        Me.GroupBox12.TabStop = False
        '
        'chkBlockAdjustment
        '
        Me.chkBlockAdjustment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBlockAdjustment.Location = New System.Drawing.Point(305, 77)
        Me.chkBlockAdjustment.Name = "chkBlockAdjustment"
        Me.chkBlockAdjustment.Size = New System.Drawing.Size(248, 24)
        Me.chkBlockAdjustment.TabIndex = 45
        Me.chkBlockAdjustment.Tag = "Block_Adjustment"
        Me.chkBlockAdjustment.Text = "Block Adjustment"
        Me.chkBlockAdjustment.UseVisualStyleBackColor = True
        '
        'lblSTRPrint
        '
        Me.lblSTRPrint.AutoSize = True
        Me.lblSTRPrint.Location = New System.Drawing.Point(3, 28)
        Me.lblSTRPrint.Name = "lblSTRPrint"
        Me.lblSTRPrint.Size = New System.Drawing.Size(85, 13)
        Me.lblSTRPrint.TabIndex = 16
        Me.lblSTRPrint.Text = "STR Print option"
        '
        'ddlSTRPrint
        '
        Me.ddlSTRPrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSTRPrint.FormattingEnabled = True
        Me.ddlSTRPrint.Location = New System.Drawing.Point(110, 24)
        Me.ddlSTRPrint.Name = "ddlSTRPrint"
        Me.ddlSTRPrint.Size = New System.Drawing.Size(157, 21)
        Me.ddlSTRPrint.TabIndex = 14
        Me.ddlSTRPrint.Tag = "STR_Print_Option"
        '
        'chkAllowNewSTR
        '
        Me.chkAllowNewSTR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowNewSTR.Location = New System.Drawing.Point(305, 24)
        Me.chkAllowNewSTR.Name = "chkAllowNewSTR"
        Me.chkAllowNewSTR.Size = New System.Drawing.Size(248, 24)
        Me.chkAllowNewSTR.TabIndex = 15
        Me.chkAllowNewSTR.Tag = "AllowNewSTRInAdjustment"
        Me.chkAllowNewSTR.Text = "Allow new STR in adjustment"
        Me.chkAllowNewSTR.UseVisualStyleBackColor = True
        '
        'chkShowDispatch
        '
        Me.chkShowDispatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowDispatch.Location = New System.Drawing.Point(3, 51)
        Me.chkShowDispatch.Name = "chkShowDispatch"
        Me.chkShowDispatch.Size = New System.Drawing.Size(264, 24)
        Me.chkShowDispatch.TabIndex = 17
        Me.chkShowDispatch.Tag = "IsEnableDispatchdetails"
        Me.chkShowDispatch.Text = "Show Dispatch Details"
        Me.chkShowDispatch.UseVisualStyleBackColor = True
        '
        'chkSTRAutoProcess
        '
        Me.chkSTRAutoProcess.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSTRAutoProcess.Location = New System.Drawing.Point(305, 51)
        Me.chkSTRAutoProcess.Name = "chkSTRAutoProcess"
        Me.chkSTRAutoProcess.Size = New System.Drawing.Size(248, 24)
        Me.chkSTRAutoProcess.TabIndex = 27
        Me.chkSTRAutoProcess.Tag = "STR_Auto_Process"
        Me.chkSTRAutoProcess.Text = "STR Auto Process"
        Me.chkSTRAutoProcess.UseVisualStyleBackColor = True
        '
        'chkSTRAutoDispatch
        '
        Me.chkSTRAutoDispatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSTRAutoDispatch.Location = New System.Drawing.Point(3, 81)
        Me.chkSTRAutoDispatch.Name = "chkSTRAutoDispatch"
        Me.chkSTRAutoDispatch.Size = New System.Drawing.Size(264, 17)
        Me.chkSTRAutoDispatch.TabIndex = 44
        Me.chkSTRAutoDispatch.Tag = "STR_Auto_Dispatch"
        Me.chkSTRAutoDispatch.Text = "STR Auto Dispatch                          "
        Me.chkSTRAutoDispatch.UseVisualStyleBackColor = True
        '
        'btnWeightedBarcodePatternHelp
        '
        Me.btnWeightedBarcodePatternHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWeightedBarcodePatternHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnWeightedBarcodePatternHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWeightedBarcodePatternHelp.ImageKey = "Help.ico"
        Me.btnWeightedBarcodePatternHelp.ImageList = Me.ImageList1
        Me.btnWeightedBarcodePatternHelp.Location = New System.Drawing.Point(389, 200)
        Me.btnWeightedBarcodePatternHelp.Name = "btnWeightedBarcodePatternHelp"
        Me.btnWeightedBarcodePatternHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnWeightedBarcodePatternHelp.TabIndex = 47
        Me.btnWeightedBarcodePatternHelp.TabStop = False
        Me.btnWeightedBarcodePatternHelp.Tag = "HideText"
        Me.btnWeightedBarcodePatternHelp.UseVisualStyleBackColor = True
        Me.btnWeightedBarcodePatternHelp.Visible = False
        '
        'btnProductAttricuteSelectionHelp
        '
        Me.btnProductAttricuteSelectionHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProductAttricuteSelectionHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnProductAttricuteSelectionHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProductAttricuteSelectionHelp.ImageKey = "Help.ico"
        Me.btnProductAttricuteSelectionHelp.ImageList = Me.ImageList1
        Me.btnProductAttricuteSelectionHelp.Location = New System.Drawing.Point(389, 305)
        Me.btnProductAttricuteSelectionHelp.Name = "btnProductAttricuteSelectionHelp"
        Me.btnProductAttricuteSelectionHelp.Size = New System.Drawing.Size(20, 20)
        Me.btnProductAttricuteSelectionHelp.TabIndex = 47
        Me.btnProductAttricuteSelectionHelp.TabStop = False
        Me.btnProductAttricuteSelectionHelp.Tag = "HideText"
        Me.btnProductAttricuteSelectionHelp.UseVisualStyleBackColor = True
        Me.btnProductAttricuteSelectionHelp.Visible = False
        '
        'lblProductAttributeSelection
        '
        Me.lblProductAttributeSelection.Location = New System.Drawing.Point(10, 308)
        Me.lblProductAttributeSelection.Name = "lblProductAttributeSelection"
        Me.lblProductAttributeSelection.Size = New System.Drawing.Size(146, 15)
        Me.lblProductAttributeSelection.TabIndex = 46
        Me.lblProductAttributeSelection.Text = "Product Attribute Selection"
        '
        'txtProductAttribute
        '
        Me.txtProductAttribute.Location = New System.Drawing.Point(176, 305)
        Me.txtProductAttribute.MaxLength = 26
        Me.txtProductAttribute.Name = "txtProductAttribute"
        Me.txtProductAttribute.Size = New System.Drawing.Size(212, 20)
        Me.txtProductAttribute.TabIndex = 45
        Me.txtProductAttribute.Tag = "ProductAttributeSequence"
        '
        'chkByPassAttributeCollection
        '
        Me.chkByPassAttributeCollection.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkByPassAttributeCollection.Location = New System.Drawing.Point(414, 106)
        Me.chkByPassAttributeCollection.Name = "chkByPassAttributeCollection"
        Me.chkByPassAttributeCollection.Size = New System.Drawing.Size(270, 24)
        Me.chkByPassAttributeCollection.TabIndex = 43
        Me.chkByPassAttributeCollection.Tag = "ByPassAttributeCollection"
        Me.chkByPassAttributeCollection.Text = "ByPass Attribute Collection at Replicated Shop"
        Me.chkByPassAttributeCollection.UseVisualStyleBackColor = True
        '
        'mtxtCustAlterationSKU
        '
        Me.mtxtCustAlterationSKU.Location = New System.Drawing.Point(176, 252)
        Me.mtxtCustAlterationSKU.MaxLength = 15
        Me.mtxtCustAlterationSKU.Name = "mtxtCustAlterationSKU"
        Me.mtxtCustAlterationSKU.ReadOnly = True
        Me.mtxtCustAlterationSKU.Size = New System.Drawing.Size(192, 20)
        Me.mtxtCustAlterationSKU.TabIndex = 42
        Me.mtxtCustAlterationSKU.Tag = "Customer_Alteration_SKUID"
        '
        'mtxtCustOrderSKU
        '
        Me.mtxtCustOrderSKU.Location = New System.Drawing.Point(176, 226)
        Me.mtxtCustOrderSKU.MaxLength = 15
        Me.mtxtCustOrderSKU.Name = "mtxtCustOrderSKU"
        Me.mtxtCustOrderSKU.ReadOnly = True
        Me.mtxtCustOrderSKU.Size = New System.Drawing.Size(192, 20)
        Me.mtxtCustOrderSKU.TabIndex = 41
        Me.mtxtCustOrderSKU.Tag = "Customer_Order_SKUID"
        '
        'lblCustAlterationSKU
        '
        Me.lblCustAlterationSKU.Location = New System.Drawing.Point(10, 255)
        Me.lblCustAlterationSKU.Name = "lblCustAlterationSKU"
        Me.lblCustAlterationSKU.Size = New System.Drawing.Size(146, 15)
        Me.lblCustAlterationSKU.TabIndex = 40
        Me.lblCustAlterationSKU.Text = "Customer Alteration SKU"
        '
        'lblCustOrderSKU
        '
        Me.lblCustOrderSKU.Location = New System.Drawing.Point(10, 229)
        Me.lblCustOrderSKU.Name = "lblCustOrderSKU"
        Me.lblCustOrderSKU.Size = New System.Drawing.Size(146, 15)
        Me.lblCustOrderSKU.TabIndex = 39
        Me.lblCustOrderSKU.Text = "Customer Order SKU"
        '
        'txtCustAlterationSKU
        '
        Me.txtCustAlterationSKU.AllowHold = False
        Me.txtCustAlterationSKU.AllowiWeightBarCodeScanning = True
        Me.txtCustAlterationSKU.ApplyLineItemFilter = False
        Me.txtCustAlterationSKU.ClearAfterSelection = True
        Me.txtCustAlterationSKU.CombinitionCode = ""
        Me.txtCustAlterationSKU.CombinitionID = 0
        Me.txtCustAlterationSKU.CombinitionName = ""
        Me.txtCustAlterationSKU.CostPrice = 0.0R
        Me.txtCustAlterationSKU.CustomerBarCodeEnabled = True
        Me.txtCustAlterationSKU.EditMask = Nothing
        Me.txtCustAlterationSKU.FilterByLineItemCombo = Nothing
        Me.txtCustAlterationSKU.IsNewRecord = False
        Me.txtCustAlterationSKU.KeepFocus = True
        Me.txtCustAlterationSKU.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtCustAlterationSKU.LastSelectedLineItem = Nothing
        Me.txtCustAlterationSKU.LineItemID = 0
        Me.txtCustAlterationSKU.LineItemName = ""
        Me.txtCustAlterationSKU.Location = New System.Drawing.Point(176, 252)
        Me.txtCustAlterationSKU.Name = "txtCustAlterationSKU"
        Me.txtCustAlterationSKU.NewMode = False
        Me.txtCustAlterationSKU.Price = 0.0R
        Me.txtCustAlterationSKU.ProductCode = ""
        Me.txtCustAlterationSKU.ProductCombinitionID = 0
        Me.txtCustAlterationSKU.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtCustAlterationSKU.ProductID = 0
        Me.txtCustAlterationSKU.ProductItemID = 0
        Me.txtCustAlterationSKU.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtCustAlterationSKU.ScanningMode = uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtCustAlterationSKU.SessionQty = 0.0R
        Me.txtCustAlterationSKU.Size = New System.Drawing.Size(212, 20)
        Me.txtCustAlterationSKU.SizeCode = ""
        Me.txtCustAlterationSKU.SizeID = 0
        Me.txtCustAlterationSKU.SizeName = ""
        Me.txtCustAlterationSKU.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtCustAlterationSKU.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.F4
        Me.txtCustAlterationSKU.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtCustAlterationSKU.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.txtCustAlterationSKU.Stock = 0.0R
        Me.txtCustAlterationSKU.TabIndex = 38
        Me.txtCustAlterationSKU.Tag = ""
        Me.txtCustAlterationSKU.UsingForSessions = False
        Me.txtCustAlterationSKU.VAT = 0.0R
        Me.txtCustAlterationSKU.VatType = ""
        Me.txtCustAlterationSKU.VatValue = 0.0R
        Me.txtCustAlterationSKU.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'txtCustOrderSKU
        '
        Me.txtCustOrderSKU.AllowHold = False
        Me.txtCustOrderSKU.AllowiWeightBarCodeScanning = True
        Me.txtCustOrderSKU.ApplyLineItemFilter = False
        Me.txtCustOrderSKU.ClearAfterSelection = True
        Me.txtCustOrderSKU.CombinitionCode = ""
        Me.txtCustOrderSKU.CombinitionID = 0
        Me.txtCustOrderSKU.CombinitionName = ""
        Me.txtCustOrderSKU.CostPrice = 0.0R
        Me.txtCustOrderSKU.CustomerBarCodeEnabled = True
        Me.txtCustOrderSKU.EditMask = Nothing
        Me.txtCustOrderSKU.FilterByLineItemCombo = Nothing
        Me.txtCustOrderSKU.IsNewRecord = False
        Me.txtCustOrderSKU.KeepFocus = True
        Me.txtCustOrderSKU.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtCustOrderSKU.LastSelectedLineItem = Nothing
        Me.txtCustOrderSKU.LineItemID = 0
        Me.txtCustOrderSKU.LineItemName = ""
        Me.txtCustOrderSKU.Location = New System.Drawing.Point(176, 226)
        Me.txtCustOrderSKU.Name = "txtCustOrderSKU"
        Me.txtCustOrderSKU.NewMode = False
        Me.txtCustOrderSKU.Price = 0.0R
        Me.txtCustOrderSKU.ProductCode = ""
        Me.txtCustOrderSKU.ProductCombinitionID = 0
        Me.txtCustOrderSKU.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtCustOrderSKU.ProductID = 0
        Me.txtCustOrderSKU.ProductItemID = 0
        Me.txtCustOrderSKU.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtCustOrderSKU.ScanningMode = uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtCustOrderSKU.SessionQty = 0.0R
        Me.txtCustOrderSKU.Size = New System.Drawing.Size(212, 20)
        Me.txtCustOrderSKU.SizeCode = ""
        Me.txtCustOrderSKU.SizeID = 0
        Me.txtCustOrderSKU.SizeName = ""
        Me.txtCustOrderSKU.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtCustOrderSKU.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.F4
        Me.txtCustOrderSKU.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtCustOrderSKU.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.txtCustOrderSKU.Stock = 0.0R
        Me.txtCustOrderSKU.TabIndex = 37
        Me.txtCustOrderSKU.Tag = ""
        Me.txtCustOrderSKU.UsingForSessions = False
        Me.txtCustOrderSKU.VAT = 0.0R
        Me.txtCustOrderSKU.VatType = ""
        Me.txtCustOrderSKU.VatValue = 0.0R
        Me.txtCustOrderSKU.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lblWghtBarcodePattern
        '
        Me.lblWghtBarcodePattern.Location = New System.Drawing.Point(10, 203)
        Me.lblWghtBarcodePattern.Name = "lblWghtBarcodePattern"
        Me.lblWghtBarcodePattern.Size = New System.Drawing.Size(146, 15)
        Me.lblWghtBarcodePattern.TabIndex = 36
        Me.lblWghtBarcodePattern.Text = "Weighted Barcode Pattern"
        '
        'txtWghtBarcodePattern
        '
        Me.txtWghtBarcodePattern.Location = New System.Drawing.Point(176, 200)
        Me.txtWghtBarcodePattern.MaxLength = 50
        Me.txtWghtBarcodePattern.Name = "txtWghtBarcodePattern"
        Me.txtWghtBarcodePattern.Size = New System.Drawing.Size(212, 20)
        Me.txtWghtBarcodePattern.TabIndex = 35
        Me.txtWghtBarcodePattern.TabStop = False
        Me.txtWghtBarcodePattern.Tag = "weight_barcode_pattern"
        '
        'chkUniqueOtherCode
        '
        Me.chkUniqueOtherCode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUniqueOtherCode.Location = New System.Drawing.Point(414, 132)
        Me.chkUniqueOtherCode.Name = "chkUniqueOtherCode"
        Me.chkUniqueOtherCode.Size = New System.Drawing.Size(270, 24)
        Me.chkUniqueOtherCode.TabIndex = 34
        Me.chkUniqueOtherCode.Tag = "UniqueOtherCode"
        Me.chkUniqueOtherCode.Text = "Unique Vendor Code"
        Me.chkUniqueOtherCode.UseVisualStyleBackColor = True
        '
        'chkUniqueProductName
        '
        Me.chkUniqueProductName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUniqueProductName.Location = New System.Drawing.Point(414, 158)
        Me.chkUniqueProductName.Name = "chkUniqueProductName"
        Me.chkUniqueProductName.Size = New System.Drawing.Size(270, 24)
        Me.chkUniqueProductName.TabIndex = 33
        Me.chkUniqueProductName.Tag = "UniqueProductName"
        Me.chkUniqueProductName.Text = "Unique Product Name"
        Me.chkUniqueProductName.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 15)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Price Methodology"
        '
        'cmbRetailPriceMethodology
        '
        Me.cmbRetailPriceMethodology.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRetailPriceMethodology.FormattingEnabled = True
        Me.cmbRetailPriceMethodology.Location = New System.Drawing.Point(176, 146)
        Me.cmbRetailPriceMethodology.Name = "cmbRetailPriceMethodology"
        Me.cmbRetailPriceMethodology.Size = New System.Drawing.Size(212, 21)
        Me.cmbRetailPriceMethodology.TabIndex = 31
        Me.cmbRetailPriceMethodology.Tag = "RetailPriceMethodology"
        '
        'cmbSupplier
        '
        Me.cmbSupplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSupplier.FormattingEnabled = True
        Me.cmbSupplier.Location = New System.Drawing.Point(176, 173)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(212, 21)
        Me.cmbSupplier.TabIndex = 29
        Me.cmbSupplier.Tag = "AssemblySupplierID"
        '
        'lblAssemblySupplier
        '
        Me.lblAssemblySupplier.Location = New System.Drawing.Point(10, 176)
        Me.lblAssemblySupplier.Name = "lblAssemblySupplier"
        Me.lblAssemblySupplier.Size = New System.Drawing.Size(146, 15)
        Me.lblAssemblySupplier.TabIndex = 30
        Me.lblAssemblySupplier.Text = "Assembly Supplier"
        '
        'chkShowInvInPhysical
        '
        Me.chkShowInvInPhysical.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowInvInPhysical.Location = New System.Drawing.Point(414, 22)
        Me.chkShowInvInPhysical.Name = "chkShowInvInPhysical"
        Me.chkShowInvInPhysical.Size = New System.Drawing.Size(270, 24)
        Me.chkShowInvInPhysical.TabIndex = 28
        Me.chkShowInvInPhysical.Tag = "isShowSystemInv"
        Me.chkShowInvInPhysical.Text = "Show Inventory In Physical Audit"
        Me.chkShowInvInPhysical.UseVisualStyleBackColor = True
        '
        'chkDuplicateEntry
        '
        Me.chkDuplicateEntry.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDuplicateEntry.Location = New System.Drawing.Point(414, 79)
        Me.chkDuplicateEntry.Name = "chkDuplicateEntry"
        Me.chkDuplicateEntry.Size = New System.Drawing.Size(270, 24)
        Me.chkDuplicateEntry.TabIndex = 21
        Me.chkDuplicateEntry.Tag = "IsShowMessageonduplicateEntry"
        Me.chkDuplicateEntry.Text = "Show Message on Duplicate Entry"
        Me.chkDuplicateEntry.UseVisualStyleBackColor = True
        '
        'ddlProductHelp
        '
        Me.ddlProductHelp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlProductHelp.FormattingEnabled = True
        Me.ddlProductHelp.Location = New System.Drawing.Point(669, 49)
        Me.ddlProductHelp.Name = "ddlProductHelp"
        Me.ddlProductHelp.Size = New System.Drawing.Size(157, 21)
        Me.ddlProductHelp.TabIndex = 19
        Me.ddlProductHelp.Tag = "Product_Help_Option"
        '
        'lblProductHelp
        '
        Me.lblProductHelp.Location = New System.Drawing.Point(414, 49)
        Me.lblProductHelp.Name = "lblProductHelp"
        Me.lblProductHelp.Size = New System.Drawing.Size(200, 21)
        Me.lblProductHelp.TabIndex = 26
        Me.lblProductHelp.Text = "Product Help Search Option"
        Me.lblProductHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrdVar5
        '
        Me.lblPrdVar5.Location = New System.Drawing.Point(10, 123)
        Me.lblPrdVar5.Name = "lblPrdVar5"
        Me.lblPrdVar5.Size = New System.Drawing.Size(146, 15)
        Me.lblPrdVar5.TabIndex = 25
        Me.lblPrdVar5.Text = "Product Variable 5"
        '
        'txtProdVar5
        '
        Me.txtProdVar5.Location = New System.Drawing.Point(176, 120)
        Me.txtProdVar5.MaxLength = 15
        Me.txtProdVar5.Name = "txtProdVar5"
        Me.txtProdVar5.Size = New System.Drawing.Size(212, 20)
        Me.txtProdVar5.TabIndex = 13
        Me.txtProdVar5.Tag = "Value Addition"
        '
        'lblPrdVar4
        '
        Me.lblPrdVar4.Location = New System.Drawing.Point(10, 97)
        Me.lblPrdVar4.Name = "lblPrdVar4"
        Me.lblPrdVar4.Size = New System.Drawing.Size(146, 15)
        Me.lblPrdVar4.TabIndex = 23
        Me.lblPrdVar4.Text = "Product Variable 4"
        '
        'txtProdVar4
        '
        Me.txtProdVar4.Location = New System.Drawing.Point(176, 94)
        Me.txtProdVar4.MaxLength = 15
        Me.txtProdVar4.Name = "txtProdVar4"
        Me.txtProdVar4.Size = New System.Drawing.Size(212, 20)
        Me.txtProdVar4.TabIndex = 12
        Me.txtProdVar4.Tag = "Product Gender"
        '
        'lblPrdVar3
        '
        Me.lblPrdVar3.Location = New System.Drawing.Point(10, 71)
        Me.lblPrdVar3.Name = "lblPrdVar3"
        Me.lblPrdVar3.Size = New System.Drawing.Size(146, 15)
        Me.lblPrdVar3.TabIndex = 21
        Me.lblPrdVar3.Text = "Product Variable 3"
        '
        'txtProdVar3
        '
        Me.txtProdVar3.Location = New System.Drawing.Point(176, 68)
        Me.txtProdVar3.MaxLength = 15
        Me.txtProdVar3.Name = "txtProdVar3"
        Me.txtProdVar3.Size = New System.Drawing.Size(212, 20)
        Me.txtProdVar3.TabIndex = 11
        Me.txtProdVar3.Tag = "Life Type"
        '
        'lblPrdVar2
        '
        Me.lblPrdVar2.Location = New System.Drawing.Point(10, 45)
        Me.lblPrdVar2.Name = "lblPrdVar2"
        Me.lblPrdVar2.Size = New System.Drawing.Size(146, 15)
        Me.lblPrdVar2.TabIndex = 19
        Me.lblPrdVar2.Text = "Product Variable 2"
        '
        'txtProdVar2
        '
        Me.txtProdVar2.Location = New System.Drawing.Point(176, 42)
        Me.txtProdVar2.MaxLength = 15
        Me.txtProdVar2.Name = "txtProdVar2"
        Me.txtProdVar2.Size = New System.Drawing.Size(212, 20)
        Me.txtProdVar2.TabIndex = 10
        Me.txtProdVar2.Tag = "Packaging Type"
        '
        'chkPrinterFriendly
        '
        Me.chkPrinterFriendly.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrinterFriendly.Location = New System.Drawing.Point(414, 191)
        Me.chkPrinterFriendly.Name = "chkPrinterFriendly"
        Me.chkPrinterFriendly.Size = New System.Drawing.Size(270, 24)
        Me.chkPrinterFriendly.TabIndex = 20
        Me.chkPrinterFriendly.Tag = "PrinterFriendlyGrid"
        Me.chkPrinterFriendly.Text = "Printer Friendly Print"
        Me.chkPrinterFriendly.UseVisualStyleBackColor = True
        '
        'chkEnableMulSession
        '
        Me.chkEnableMulSession.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableMulSession.Location = New System.Drawing.Point(892, 16)
        Me.chkEnableMulSession.Name = "chkEnableMulSession"
        Me.chkEnableMulSession.Size = New System.Drawing.Size(47, 24)
        Me.chkEnableMulSession.TabIndex = 18
        Me.chkEnableMulSession.Tag = "IsMultipleSession"
        Me.chkEnableMulSession.Text = "Enable Multiple Sessions"
        Me.chkEnableMulSession.UseVisualStyleBackColor = True
        Me.chkEnableMulSession.Visible = False
        '
        'chkAllowTrans
        '
        Me.chkAllowTrans.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowTrans.Location = New System.Drawing.Point(839, 22)
        Me.chkAllowTrans.Name = "chkAllowTrans"
        Me.chkAllowTrans.Size = New System.Drawing.Size(47, 24)
        Me.chkAllowTrans.TabIndex = 16
        Me.chkAllowTrans.Tag = "AllowTransBeforePhysical"
        Me.chkAllowTrans.Text = "Allow Trans. Before Physical"
        Me.chkAllowTrans.UseVisualStyleBackColor = True
        Me.chkAllowTrans.Visible = False
        '
        'lblPrdVar1
        '
        Me.lblPrdVar1.Location = New System.Drawing.Point(10, 19)
        Me.lblPrdVar1.Name = "lblPrdVar1"
        Me.lblPrdVar1.Size = New System.Drawing.Size(146, 15)
        Me.lblPrdVar1.TabIndex = 9
        Me.lblPrdVar1.Text = "Product Variable 1"
        '
        'txtProdVar1
        '
        Me.txtProdVar1.Location = New System.Drawing.Point(176, 16)
        Me.txtProdVar1.MaxLength = 15
        Me.txtProdVar1.Name = "txtProdVar1"
        Me.txtProdVar1.Size = New System.Drawing.Size(212, 20)
        Me.txtProdVar1.TabIndex = 9
        Me.txtProdVar1.Tag = "Age Group"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkAutoRefreshProduct)
        Me.GroupBox2.Controls.Add(Me.ddlDecimalValue)
        Me.GroupBox2.Controls.Add(Me.lblDecimalValue)
        Me.GroupBox2.Controls.Add(Me.chkAutoUpdateAssemblyCostPrice)
        Me.GroupBox2.Controls.Add(Me.ChkPOS_BasedLineItem)
        Me.GroupBox2.Controls.Add(Me.chkEnableCustomerBarcodes)
        Me.GroupBox2.Controls.Add(Me.lblVariableProductCodeLength)
        Me.GroupBox2.Controls.Add(Me.txtVariableProductCodeLength)
        Me.GroupBox2.Controls.Add(Me.ddlDecimalQty)
        Me.GroupBox2.Controls.Add(Me.lblDecimalQty)
        Me.GroupBox2.Controls.Add(Me.chkOtherCode)
        Me.GroupBox2.Controls.Add(Me.chkEnablePriceVAT)
        Me.GroupBox2.Controls.Add(Me.chkDispPrdName)
        Me.GroupBox2.Controls.Add(Me.ddlProductCodeDataType)
        Me.GroupBox2.Controls.Add(Me.lblPrdCodeDataType)
        Me.GroupBox2.Controls.Add(Me.lblProductNoLength)
        Me.GroupBox2.Controls.Add(Me.txtProductNoLength)
        Me.GroupBox2.Controls.Add(Me.chkVariableLength)
        Me.GroupBox2.Controls.Add(Me.chkProductCodeOnly)
        Me.GroupBox2.Controls.Add(Me.cmbOpeningSupplier)
        Me.GroupBox2.Controls.Add(Me.lblOpeningSupplier)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(0, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1013, 170)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'chkAutoRefreshProduct
        '
        Me.chkAutoRefreshProduct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoRefreshProduct.Location = New System.Drawing.Point(796, 66)
        Me.chkAutoRefreshProduct.Name = "chkAutoRefreshProduct"
        Me.chkAutoRefreshProduct.Size = New System.Drawing.Size(178, 24)
        Me.chkAutoRefreshProduct.TabIndex = 33
        Me.chkAutoRefreshProduct.Tag = "Refresh Product Collection"
        Me.chkAutoRefreshProduct.Text = "Auto Refresh Product Collection"
        Me.chkAutoRefreshProduct.UseVisualStyleBackColor = True
        '
        'ddlDecimalValue
        '
        Me.ddlDecimalValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDecimalValue.FormattingEnabled = True
        Me.ddlDecimalValue.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.ddlDecimalValue.Location = New System.Drawing.Point(581, 39)
        Me.ddlDecimalValue.Name = "ddlDecimalValue"
        Me.ddlDecimalValue.Size = New System.Drawing.Size(159, 21)
        Me.ddlDecimalValue.TabIndex = 31
        Me.ddlDecimalValue.Tag = "isEnableDecimalPoint"
        '
        'lblDecimalValue
        '
        Me.lblDecimalValue.Location = New System.Drawing.Point(418, 44)
        Me.lblDecimalValue.Name = "lblDecimalValue"
        Me.lblDecimalValue.Size = New System.Drawing.Size(143, 21)
        Me.lblDecimalValue.TabIndex = 32
        Me.lblDecimalValue.Text = "Decimal Point in Value"
        '
        'chkAutoUpdateAssemblyCostPrice
        '
        Me.chkAutoUpdateAssemblyCostPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoUpdateAssemblyCostPrice.Location = New System.Drawing.Point(796, 39)
        Me.chkAutoUpdateAssemblyCostPrice.Name = "chkAutoUpdateAssemblyCostPrice"
        Me.chkAutoUpdateAssemblyCostPrice.Size = New System.Drawing.Size(178, 24)
        Me.chkAutoUpdateAssemblyCostPrice.TabIndex = 21
        Me.chkAutoUpdateAssemblyCostPrice.Tag = "Enable_AutoupdatAssembly_CostPrice"
        Me.chkAutoUpdateAssemblyCostPrice.Text = "Enable Auto Update Assembly Cost Price"
        Me.chkAutoUpdateAssemblyCostPrice.UseVisualStyleBackColor = True
        '
        'ChkPOS_BasedLineItem
        '
        Me.ChkPOS_BasedLineItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPOS_BasedLineItem.Location = New System.Drawing.Point(796, 12)
        Me.ChkPOS_BasedLineItem.Name = "ChkPOS_BasedLineItem"
        Me.ChkPOS_BasedLineItem.Size = New System.Drawing.Size(178, 24)
        Me.ChkPOS_BasedLineItem.TabIndex = 20
        Me.ChkPOS_BasedLineItem.Tag = "POS_Based_LineItem"
        Me.ChkPOS_BasedLineItem.Text = "Enable POS Based Line Items"
        Me.ChkPOS_BasedLineItem.UseVisualStyleBackColor = True
        '
        'chkEnableCustomerBarcodes
        '
        Me.chkEnableCustomerBarcodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableCustomerBarcodes.Location = New System.Drawing.Point(418, 142)
        Me.chkEnableCustomerBarcodes.Name = "chkEnableCustomerBarcodes"
        Me.chkEnableCustomerBarcodes.Size = New System.Drawing.Size(178, 24)
        Me.chkEnableCustomerBarcodes.TabIndex = 19
        Me.chkEnableCustomerBarcodes.Tag = "IsCutomerOldBarcodeEnabled"
        Me.chkEnableCustomerBarcodes.Text = "Enable Customer Barcode"
        Me.chkEnableCustomerBarcodes.UseVisualStyleBackColor = True
        '
        'lblVariableProductCodeLength
        '
        Me.lblVariableProductCodeLength.Location = New System.Drawing.Point(16, 126)
        Me.lblVariableProductCodeLength.Name = "lblVariableProductCodeLength"
        Me.lblVariableProductCodeLength.Size = New System.Drawing.Size(148, 15)
        Me.lblVariableProductCodeLength.TabIndex = 18
        Me.lblVariableProductCodeLength.Text = "Variable Product No. Length"
        '
        'txtVariableProductCodeLength
        '
        Me.txtVariableProductCodeLength.Location = New System.Drawing.Point(179, 123)
        Me.txtVariableProductCodeLength.MaxLength = 15
        Me.txtVariableProductCodeLength.Name = "txtVariableProductCodeLength"
        Me.txtVariableProductCodeLength.Size = New System.Drawing.Size(212, 20)
        Me.txtVariableProductCodeLength.TabIndex = 17
        Me.txtVariableProductCodeLength.Tag = "variable_product_code_length"
        '
        'ddlDecimalQty
        '
        Me.ddlDecimalQty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDecimalQty.FormattingEnabled = True
        Me.ddlDecimalQty.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.ddlDecimalQty.Location = New System.Drawing.Point(581, 65)
        Me.ddlDecimalQty.Name = "ddlDecimalQty"
        Me.ddlDecimalQty.Size = New System.Drawing.Size(159, 21)
        Me.ddlDecimalQty.TabIndex = 6
        Me.ddlDecimalQty.Tag = "Rounding_Factor"
        '
        'lblDecimalQty
        '
        Me.lblDecimalQty.Location = New System.Drawing.Point(418, 68)
        Me.lblDecimalQty.Name = "lblDecimalQty"
        Me.lblDecimalQty.Size = New System.Drawing.Size(143, 21)
        Me.lblDecimalQty.TabIndex = 16
        Me.lblDecimalQty.Text = "Decimal Point in Qty"
        '
        'chkOtherCode
        '
        Me.chkOtherCode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOtherCode.Location = New System.Drawing.Point(418, 119)
        Me.chkOtherCode.Name = "chkOtherCode"
        Me.chkOtherCode.Size = New System.Drawing.Size(178, 24)
        Me.chkOtherCode.TabIndex = 8
        Me.chkOtherCode.Tag = "IsEnableOtherProductCode"
        Me.chkOtherCode.Text = "Display Other Code"
        Me.chkOtherCode.UseVisualStyleBackColor = True
        '
        'chkEnablePriceVAT
        '
        Me.chkEnablePriceVAT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnablePriceVAT.Location = New System.Drawing.Point(418, 92)
        Me.chkEnablePriceVAT.Name = "chkEnablePriceVAT"
        Me.chkEnablePriceVAT.Size = New System.Drawing.Size(178, 24)
        Me.chkEnablePriceVAT.TabIndex = 7
        Me.chkEnablePriceVAT.Tag = "isEnablePriceIncludesVAT"
        Me.chkEnablePriceVAT.Text = "Enable Price Includes VAT"
        Me.chkEnablePriceVAT.UseVisualStyleBackColor = True
        '
        'chkDispPrdName
        '
        Me.chkDispPrdName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDispPrdName.Location = New System.Drawing.Point(418, 12)
        Me.chkDispPrdName.Name = "chkDispPrdName"
        Me.chkDispPrdName.Size = New System.Drawing.Size(178, 24)
        Me.chkDispPrdName.TabIndex = 4
        Me.chkDispPrdName.Tag = "Product_Detail"
        Me.chkDispPrdName.Text = "Display Product Details"
        Me.chkDispPrdName.UseVisualStyleBackColor = True
        '
        'ddlProductCodeDataType
        '
        Me.ddlProductCodeDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlProductCodeDataType.FormattingEnabled = True
        Me.ddlProductCodeDataType.Location = New System.Drawing.Point(179, 95)
        Me.ddlProductCodeDataType.Name = "ddlProductCodeDataType"
        Me.ddlProductCodeDataType.Size = New System.Drawing.Size(212, 21)
        Me.ddlProductCodeDataType.TabIndex = 3
        Me.ddlProductCodeDataType.Tag = "product_code_datatype"
        '
        'lblPrdCodeDataType
        '
        Me.lblPrdCodeDataType.Location = New System.Drawing.Point(16, 97)
        Me.lblPrdCodeDataType.Name = "lblPrdCodeDataType"
        Me.lblPrdCodeDataType.Size = New System.Drawing.Size(143, 21)
        Me.lblPrdCodeDataType.TabIndex = 10
        Me.lblPrdCodeDataType.Text = "Product Code Data  Type"
        '
        'lblProductNoLength
        '
        Me.lblProductNoLength.Location = New System.Drawing.Point(16, 72)
        Me.lblProductNoLength.Name = "lblProductNoLength"
        Me.lblProductNoLength.Size = New System.Drawing.Size(100, 15)
        Me.lblProductNoLength.TabIndex = 9
        Me.lblProductNoLength.Text = "Product No. Length"
        '
        'txtProductNoLength
        '
        Me.txtProductNoLength.Location = New System.Drawing.Point(179, 69)
        Me.txtProductNoLength.MaxLength = 15
        Me.txtProductNoLength.Name = "txtProductNoLength"
        Me.txtProductNoLength.Size = New System.Drawing.Size(212, 20)
        Me.txtProductNoLength.TabIndex = 2
        Me.txtProductNoLength.Tag = "product_code_length"
        '
        'chkVariableLength
        '
        Me.chkVariableLength.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVariableLength.Location = New System.Drawing.Point(16, 39)
        Me.chkVariableLength.Name = "chkVariableLength"
        Me.chkVariableLength.Size = New System.Drawing.Size(178, 24)
        Me.chkVariableLength.TabIndex = 1
        Me.chkVariableLength.Tag = "variable_length_code"
        Me.chkVariableLength.Text = "Variable Length"
        Me.chkVariableLength.UseVisualStyleBackColor = True
        '
        'chkProductCodeOnly
        '
        Me.chkProductCodeOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProductCodeOnly.Location = New System.Drawing.Point(16, 12)
        Me.chkProductCodeOnly.Name = "chkProductCodeOnly"
        Me.chkProductCodeOnly.Size = New System.Drawing.Size(178, 24)
        Me.chkProductCodeOnly.TabIndex = 0
        Me.chkProductCodeOnly.Tag = "product_code_only"
        Me.chkProductCodeOnly.Text = "Product Code Only"
        Me.chkProductCodeOnly.UseVisualStyleBackColor = True
        '
        'cmbOpeningSupplier
        '
        Me.cmbOpeningSupplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOpeningSupplier.FormattingEnabled = True
        Me.cmbOpeningSupplier.Location = New System.Drawing.Point(796, 143)
        Me.cmbOpeningSupplier.Name = "cmbOpeningSupplier"
        Me.cmbOpeningSupplier.Size = New System.Drawing.Size(211, 21)
        Me.cmbOpeningSupplier.TabIndex = 29
        Me.cmbOpeningSupplier.Tag = "OpeningStockSupplier"
        '
        'lblOpeningSupplier
        '
        Me.lblOpeningSupplier.Location = New System.Drawing.Point(686, 145)
        Me.lblOpeningSupplier.Name = "lblOpeningSupplier"
        Me.lblOpeningSupplier.Size = New System.Drawing.Size(104, 19)
        Me.lblOpeningSupplier.TabIndex = 30
        Me.lblOpeningSupplier.Text = "Assembly Supplier"
        '
        'TabPgPrdBarCode
        '
        Me.TabPgPrdBarCode.Controls.Add(Me.GroupBox5)
        Me.TabPgPrdBarCode.Controls.Add(Me.GroupBox4)
        Me.TabPgPrdBarCode.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPrdBarCode.Name = "TabPgPrdBarCode"
        Me.TabPgPrdBarCode.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgPrdBarCode.TabIndex = 2
        Me.TabPgPrdBarCode.Text = "Product BarCode"
        Me.TabPgPrdBarCode.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.grdAllRecords)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(3, 128)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(1005, 401)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 19)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 376)
        Me.grdAllRecords.TabIndex = 3
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.picBarCode)
        Me.GroupBox4.Controls.Add(Me.lblLeftMargin)
        Me.GroupBox4.Controls.Add(Me.txtLeftMargin)
        Me.GroupBox4.Controls.Add(Me.lblTopMargin)
        Me.GroupBox4.Controls.Add(Me.txtTopMargin)
        Me.GroupBox4.Controls.Add(Me.chkSetActive)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1002, 115)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        '
        'picBarCode
        '
        Me.picBarCode.Location = New System.Drawing.Point(57, 19)
        Me.picBarCode.Name = "picBarCode"
        Me.picBarCode.Size = New System.Drawing.Size(448, 77)
        Me.picBarCode.TabIndex = 20
        Me.picBarCode.TabStop = False
        '
        'lblLeftMargin
        '
        Me.lblLeftMargin.Location = New System.Drawing.Point(556, 51)
        Me.lblLeftMargin.Name = "lblLeftMargin"
        Me.lblLeftMargin.Size = New System.Drawing.Size(100, 13)
        Me.lblLeftMargin.TabIndex = 19
        Me.lblLeftMargin.Text = "Left Margin"
        '
        'txtLeftMargin
        '
        Me.txtLeftMargin.Location = New System.Drawing.Point(662, 46)
        Me.txtLeftMargin.MaxLength = 5
        Me.txtLeftMargin.Name = "txtLeftMargin"
        Me.txtLeftMargin.Size = New System.Drawing.Size(82, 20)
        Me.txtLeftMargin.TabIndex = 1
        '
        'lblTopMargin
        '
        Me.lblTopMargin.Location = New System.Drawing.Point(556, 79)
        Me.lblTopMargin.Name = "lblTopMargin"
        Me.lblTopMargin.Size = New System.Drawing.Size(100, 15)
        Me.lblTopMargin.TabIndex = 9
        Me.lblTopMargin.Text = "Top Margin"
        '
        'txtTopMargin
        '
        Me.txtTopMargin.Location = New System.Drawing.Point(662, 76)
        Me.txtTopMargin.MaxLength = 5
        Me.txtTopMargin.Name = "txtTopMargin"
        Me.txtTopMargin.Size = New System.Drawing.Size(82, 20)
        Me.txtTopMargin.TabIndex = 2
        '
        'chkSetActive
        '
        Me.chkSetActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSetActive.Location = New System.Drawing.Point(556, 19)
        Me.chkSetActive.Name = "chkSetActive"
        Me.chkSetActive.Size = New System.Drawing.Size(120, 24)
        Me.chkSetActive.TabIndex = 0
        Me.chkSetActive.Text = "Set Active"
        Me.chkSetActive.UseVisualStyleBackColor = True
        '
        'TabPgSalePur
        '
        Me.TabPgSalePur.Controls.Add(Me.GroupBox7)
        Me.TabPgSalePur.Controls.Add(Me.GroupBox6)
        Me.TabPgSalePur.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSalePur.Name = "TabPgSalePur"
        Me.TabPgSalePur.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgSalePur.TabIndex = 3
        Me.TabPgSalePur.Text = "Sales/Purchase"
        Me.TabPgSalePur.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkWeightedPrice)
        Me.GroupBox7.Controls.Add(Me.chkAllowGRNPosting)
        Me.GroupBox7.Controls.Add(Me.chkAllowUpdateAvgCost)
        Me.GroupBox7.Controls.Add(Me.chkRetailPrice)
        Me.GroupBox7.Controls.Add(Me.ddlAccountType)
        Me.GroupBox7.Controls.Add(Me.lblAccountType)
        Me.GroupBox7.Controls.Add(Me.chkPOSBaseAccounting)
        Me.GroupBox7.Controls.Add(Me.chkEditableProductDiscount)
        Me.GroupBox7.Controls.Add(Me.chkEditablePrice)
        Me.GroupBox7.Controls.Add(Me.lblNegativeCount)
        Me.GroupBox7.Controls.Add(Me.txtNegativeCount)
        Me.GroupBox7.Controls.Add(Me.chkAttributReport)
        Me.GroupBox7.Controls.Add(Me.chkInvSearchRepShop)
        Me.GroupBox7.Controls.Add(Me.lblNegativeCount_Rep)
        Me.GroupBox7.Controls.Add(Me.chkFOCConfig)
        Me.GroupBox7.Controls.Add(Me.txtNegativeCount_Rep)
        Me.GroupBox7.Controls.Add(Me.chkBatchExp)
        Me.GroupBox7.Controls.Add(Me.chkNewPOS)
        Me.GroupBox7.Controls.Add(Me.chkResetPassword)
        Me.GroupBox7.Controls.Add(Me.chkSplitInv)
        Me.GroupBox7.Controls.Add(Me.chkHoldingInv)
        Me.GroupBox7.Controls.Add(Me.chkPrintInvNo)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(3, 351)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1010, 193)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Purchase Configuration"
        '
        'chkWeightedPrice
        '
        Me.chkWeightedPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWeightedPrice.Location = New System.Drawing.Point(57, 163)
        Me.chkWeightedPrice.Name = "chkWeightedPrice"
        Me.chkWeightedPrice.Size = New System.Drawing.Size(238, 24)
        Me.chkWeightedPrice.TabIndex = 31
        Me.chkWeightedPrice.Tag = "Is_Weighted_Price"
        Me.chkWeightedPrice.Text = "Enable Editable Rage in GRN"
        Me.chkWeightedPrice.UseVisualStyleBackColor = True
        Me.chkWeightedPrice.Visible = False
        '
        'chkAllowGRNPosting
        '
        Me.chkAllowGRNPosting.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowGRNPosting.Location = New System.Drawing.Point(57, 133)
        Me.chkAllowGRNPosting.Name = "chkAllowGRNPosting"
        Me.chkAllowGRNPosting.Size = New System.Drawing.Size(238, 24)
        Me.chkAllowGRNPosting.TabIndex = 30
        Me.chkAllowGRNPosting.Tag = "AllowGRNPosting"
        Me.chkAllowGRNPosting.Text = "Allow GRN Posting"
        Me.chkAllowGRNPosting.UseVisualStyleBackColor = True
        '
        'chkAllowUpdateAvgCost
        '
        Me.chkAllowUpdateAvgCost.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowUpdateAvgCost.Location = New System.Drawing.Point(57, 106)
        Me.chkAllowUpdateAvgCost.Name = "chkAllowUpdateAvgCost"
        Me.chkAllowUpdateAvgCost.Size = New System.Drawing.Size(238, 24)
        Me.chkAllowUpdateAvgCost.TabIndex = 28
        Me.chkAllowUpdateAvgCost.Tag = "AllowUpdateAvgCostPrice"
        Me.chkAllowUpdateAvgCost.Text = "Enable Weighted Price Config"
        Me.chkAllowUpdateAvgCost.UseVisualStyleBackColor = True
        '
        'chkRetailPrice
        '
        Me.chkRetailPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRetailPrice.Location = New System.Drawing.Point(57, 76)
        Me.chkRetailPrice.Name = "chkRetailPrice"
        Me.chkRetailPrice.Size = New System.Drawing.Size(238, 24)
        Me.chkRetailPrice.TabIndex = 16
        Me.chkRetailPrice.Tag = "Is_Editable_Price"
        Me.chkRetailPrice.Text = "Enable Editable Retail Price Config."
        Me.chkRetailPrice.UseVisualStyleBackColor = True
        '
        'ddlAccountType
        '
        Me.ddlAccountType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlAccountType.FormattingEnabled = True
        Me.ddlAccountType.Location = New System.Drawing.Point(709, 49)
        Me.ddlAccountType.Name = "ddlAccountType"
        Me.ddlAccountType.Size = New System.Drawing.Size(204, 21)
        Me.ddlAccountType.TabIndex = 18
        Me.ddlAccountType.Tag = "Shift_Type"
        Me.ddlAccountType.Visible = False
        '
        'lblAccountType
        '
        Me.lblAccountType.Location = New System.Drawing.Point(434, 52)
        Me.lblAccountType.Name = "lblAccountType"
        Me.lblAccountType.Size = New System.Drawing.Size(250, 21)
        Me.lblAccountType.TabIndex = 16
        Me.lblAccountType.Text = "Shop Account Type"
        Me.lblAccountType.Visible = False
        '
        'chkPOSBaseAccounting
        '
        Me.chkPOSBaseAccounting.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPOSBaseAccounting.Location = New System.Drawing.Point(434, 77)
        Me.chkPOSBaseAccounting.Name = "chkPOSBaseAccounting"
        Me.chkPOSBaseAccounting.Size = New System.Drawing.Size(289, 24)
        Me.chkPOSBaseAccounting.TabIndex = 19
        Me.chkPOSBaseAccounting.Tag = "IsEnblePosClosing"
        Me.chkPOSBaseAccounting.Text = "Enable POS Base Account Closing"
        Me.chkPOSBaseAccounting.UseVisualStyleBackColor = True
        Me.chkPOSBaseAccounting.Visible = False
        '
        'chkEditableProductDiscount
        '
        Me.chkEditableProductDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditableProductDiscount.Location = New System.Drawing.Point(373, 193)
        Me.chkEditableProductDiscount.Name = "chkEditableProductDiscount"
        Me.chkEditableProductDiscount.Size = New System.Drawing.Size(289, 24)
        Me.chkEditableProductDiscount.TabIndex = 29
        Me.chkEditableProductDiscount.Tag = "AllowEditableDiscountOnSales"
        Me.chkEditableProductDiscount.Text = "Allow Editable SKU Unit Discount"
        Me.chkEditableProductDiscount.UseVisualStyleBackColor = True
        Me.chkEditableProductDiscount.Visible = False
        '
        'chkEditablePrice
        '
        Me.chkEditablePrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEditablePrice.Location = New System.Drawing.Point(558, 284)
        Me.chkEditablePrice.Name = "chkEditablePrice"
        Me.chkEditablePrice.Size = New System.Drawing.Size(289, 24)
        Me.chkEditablePrice.TabIndex = 28
        Me.chkEditablePrice.Tag = "Is_SalePriceEditable_onSaleAndReturn"
        Me.chkEditablePrice.Text = "Enable Editable Price on Sales and Return"
        Me.chkEditablePrice.UseVisualStyleBackColor = True
        Me.chkEditablePrice.Visible = False
        '
        'lblNegativeCount
        '
        Me.lblNegativeCount.Location = New System.Drawing.Point(434, 113)
        Me.lblNegativeCount.Name = "lblNegativeCount"
        Me.lblNegativeCount.Size = New System.Drawing.Size(271, 13)
        Me.lblNegativeCount.TabIndex = 27
        Me.lblNegativeCount.Text = "Invoice Navigation Count on Non-Replicated Shop"
        Me.lblNegativeCount.Visible = False
        '
        'txtNegativeCount
        '
        Me.txtNegativeCount.Location = New System.Drawing.Point(706, 110)
        Me.txtNegativeCount.MaxLength = 3
        Me.txtNegativeCount.Name = "txtNegativeCount"
        Me.txtNegativeCount.Size = New System.Drawing.Size(204, 20)
        Me.txtNegativeCount.TabIndex = 8
        Me.txtNegativeCount.Tag = "Invoice Navigation On SalesAndReturns"
        Me.txtNegativeCount.Visible = False
        '
        'chkAttributReport
        '
        Me.chkAttributReport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAttributReport.Location = New System.Drawing.Point(299, 284)
        Me.chkAttributReport.Name = "chkAttributReport"
        Me.chkAttributReport.Size = New System.Drawing.Size(289, 24)
        Me.chkAttributReport.TabIndex = 17
        Me.chkAttributReport.Tag = "IsShowAtsReports"
        Me.chkAttributReport.Text = "Show Attribute Base Reports"
        Me.chkAttributReport.UseVisualStyleBackColor = True
        Me.chkAttributReport.Visible = False
        '
        'chkInvSearchRepShop
        '
        Me.chkInvSearchRepShop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInvSearchRepShop.Location = New System.Drawing.Point(567, 193)
        Me.chkInvSearchRepShop.Name = "chkInvSearchRepShop"
        Me.chkInvSearchRepShop.Size = New System.Drawing.Size(238, 24)
        Me.chkInvSearchRepShop.TabIndex = 2
        Me.chkInvSearchRepShop.Tag = "Show Sales Search Button for shops"
        Me.chkInvSearchRepShop.Text = "Invoice Search at Replicated Shop"
        Me.chkInvSearchRepShop.UseVisualStyleBackColor = True
        Me.chkInvSearchRepShop.Visible = False
        '
        'lblNegativeCount_Rep
        '
        Me.lblNegativeCount_Rep.Location = New System.Drawing.Point(434, 143)
        Me.lblNegativeCount_Rep.Name = "lblNegativeCount_Rep"
        Me.lblNegativeCount_Rep.Size = New System.Drawing.Size(271, 15)
        Me.lblNegativeCount_Rep.TabIndex = 25
        Me.lblNegativeCount_Rep.Text = "Invoice Navigation Count on Replicated Shop"
        Me.lblNegativeCount_Rep.Visible = False
        '
        'chkFOCConfig
        '
        Me.chkFOCConfig.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFOCConfig.Location = New System.Drawing.Point(57, 47)
        Me.chkFOCConfig.Name = "chkFOCConfig"
        Me.chkFOCConfig.Size = New System.Drawing.Size(238, 24)
        Me.chkFOCConfig.TabIndex = 14
        Me.chkFOCConfig.Tag = "Is_Show_Foc"
        Me.chkFOCConfig.Text = "Enable Free of Cost  Config."
        Me.chkFOCConfig.UseVisualStyleBackColor = True
        '
        'txtNegativeCount_Rep
        '
        Me.txtNegativeCount_Rep.Location = New System.Drawing.Point(706, 140)
        Me.txtNegativeCount_Rep.MaxLength = 5
        Me.txtNegativeCount_Rep.Name = "txtNegativeCount_Rep"
        Me.txtNegativeCount_Rep.Size = New System.Drawing.Size(204, 20)
        Me.txtNegativeCount_Rep.TabIndex = 9
        Me.txtNegativeCount_Rep.Tag = "Invoice Navigation For Replecated Shop"
        Me.txtNegativeCount_Rep.Visible = False
        '
        'chkBatchExp
        '
        Me.chkBatchExp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBatchExp.Location = New System.Drawing.Point(57, 20)
        Me.chkBatchExp.Name = "chkBatchExp"
        Me.chkBatchExp.Size = New System.Drawing.Size(238, 24)
        Me.chkBatchExp.TabIndex = 13
        Me.chkBatchExp.Tag = "Product_Batch_Expiry"
        Me.chkBatchExp.Text = "Show Product Batch Expiry"
        Me.chkBatchExp.UseVisualStyleBackColor = True
        '
        'chkNewPOS
        '
        Me.chkNewPOS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNewPOS.Location = New System.Drawing.Point(326, 223)
        Me.chkNewPOS.Name = "chkNewPOS"
        Me.chkNewPOS.Size = New System.Drawing.Size(238, 24)
        Me.chkNewPOS.TabIndex = 3
        Me.chkNewPOS.Tag = "IsShowSalesAndReturnNew"
        Me.chkNewPOS.Text = "Enable New (POS)"
        Me.chkNewPOS.UseVisualStyleBackColor = True
        Me.chkNewPOS.Visible = False
        '
        'chkResetPassword
        '
        Me.chkResetPassword.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkResetPassword.Location = New System.Drawing.Point(39, 284)
        Me.chkResetPassword.Name = "chkResetPassword"
        Me.chkResetPassword.Size = New System.Drawing.Size(238, 24)
        Me.chkResetPassword.TabIndex = 7
        Me.chkResetPassword.Tag = "IsAllowResetPassword"
        Me.chkResetPassword.Text = "Enable Allow Reset Password"
        Me.chkResetPassword.UseVisualStyleBackColor = True
        Me.chkResetPassword.Visible = False
        '
        'chkSplitInv
        '
        Me.chkSplitInv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSplitInv.Location = New System.Drawing.Point(27, 193)
        Me.chkSplitInv.Name = "chkSplitInv"
        Me.chkSplitInv.Size = New System.Drawing.Size(289, 24)
        Me.chkSplitInv.TabIndex = 10
        Me.chkSplitInv.Tag = "isEnableSplitInvoice"
        Me.chkSplitInv.Text = "Enable Split Invoice Option"
        Me.chkSplitInv.UseVisualStyleBackColor = True
        Me.chkSplitInv.Visible = False
        '
        'chkHoldingInv
        '
        Me.chkHoldingInv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHoldingInv.Location = New System.Drawing.Point(16, 223)
        Me.chkHoldingInv.Name = "chkHoldingInv"
        Me.chkHoldingInv.Size = New System.Drawing.Size(289, 24)
        Me.chkHoldingInv.TabIndex = 12
        Me.chkHoldingInv.Tag = "IsInvoiceHolding"
        Me.chkHoldingInv.Text = "Enable Holding Invoices"
        Me.chkHoldingInv.UseVisualStyleBackColor = True
        Me.chkHoldingInv.Visible = False
        '
        'chkPrintInvNo
        '
        Me.chkPrintInvNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintInvNo.Location = New System.Drawing.Point(594, 223)
        Me.chkPrintInvNo.Name = "chkPrintInvNo"
        Me.chkPrintInvNo.Size = New System.Drawing.Size(238, 24)
        Me.chkPrintInvNo.TabIndex = 1
        Me.chkPrintInvNo.Tag = "Assign Invoice No To All"
        Me.chkPrintInvNo.Text = "Print Invoice Number"
        Me.chkPrintInvNo.UseVisualStyleBackColor = True
        Me.chkPrintInvNo.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkDefualtFocus)
        Me.GroupBox6.Controls.Add(Me.lblFocusOnScreen)
        Me.GroupBox6.Controls.Add(Me.chkAutoholding)
        Me.GroupBox6.Controls.Add(Me.ddlTouchScreenButton)
        Me.GroupBox6.Controls.Add(Me.lblTouchScreenNotes)
        Me.GroupBox6.Controls.Add(Me.lblTouchScreenButton)
        Me.GroupBox6.Controls.Add(Me.chkDefultSaleUnit)
        Me.GroupBox6.Controls.Add(Me.lblDefaultSaleUnit)
        Me.GroupBox6.Controls.Add(Me.chkShowSaveConfirmMessage)
        Me.GroupBox6.Controls.Add(Me.chkEnableBatch)
        Me.GroupBox6.Controls.Add(Me.ddlDiscountMode)
        Me.GroupBox6.Controls.Add(Me.lblDiscountMode)
        Me.GroupBox6.Controls.Add(Me.chkNumericPad)
        Me.GroupBox6.Controls.Add(Me.dllPertroleumLineItems)
        Me.GroupBox6.Controls.Add(Me.lblPetrolProdLineItem)
        Me.GroupBox6.Controls.Add(Me.chkRestrictCostSales)
        Me.GroupBox6.Controls.Add(Me.chkEnableStockRefreshOnSales)
        Me.GroupBox6.Controls.Add(Me.chkEnableTouchScreen)
        Me.GroupBox6.Controls.Add(Me.chkSalesPersonRequire)
        Me.GroupBox6.Controls.Add(Me.chkBlockNegInv)
        Me.GroupBox6.Controls.Add(Me.chkDistinctItemsInSales)
        Me.GroupBox6.Controls.Add(Me.ddlDefaultScanningMode)
        Me.GroupBox6.Controls.Add(Me.lblDefaultScanningMode)
        Me.GroupBox6.Controls.Add(Me.lblAdjustmentLimit)
        Me.GroupBox6.Controls.Add(Me.txtTouchScreenNotes)
        Me.GroupBox6.Controls.Add(Me.txtAdjustmentLimit)
        Me.GroupBox6.Controls.Add(Me.chkShowCutPieceDiscount)
        Me.GroupBox6.Controls.Add(Me.chkClearSalesPerson)
        Me.GroupBox6.Controls.Add(Me.chkEnableSalesPerson)
        Me.GroupBox6.Controls.Add(Me.chkPrdPicture)
        Me.GroupBox6.Controls.Add(Me.ddlEntrySeq)
        Me.GroupBox6.Controls.Add(Me.lblEntrySeq)
        Me.GroupBox6.Controls.Add(Me.chkNegativeInvMsg)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1009, 339)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Sales Configuration"
        '
        'chkDefualtFocus
        '
        Me.chkDefualtFocus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chkDefualtFocus.FormattingEnabled = True
        Me.chkDefualtFocus.Location = New System.Drawing.Point(709, 38)
        Me.chkDefualtFocus.Name = "chkDefualtFocus"
        Me.chkDefualtFocus.Size = New System.Drawing.Size(204, 21)
        Me.chkDefualtFocus.TabIndex = 53
        Me.chkDefualtFocus.Tag = "FocusOnScreenLoad"
        '
        'lblFocusOnScreen
        '
        Me.lblFocusOnScreen.Location = New System.Drawing.Point(434, 38)
        Me.lblFocusOnScreen.Name = "lblFocusOnScreen"
        Me.lblFocusOnScreen.Size = New System.Drawing.Size(250, 21)
        Me.lblFocusOnScreen.TabIndex = 54
        Me.lblFocusOnScreen.Text = "Focus On Screen Load"
        Me.lblFocusOnScreen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAutoholding
        '
        Me.chkAutoholding.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoholding.Location = New System.Drawing.Point(57, 280)
        Me.chkAutoholding.Name = "chkAutoholding"
        Me.chkAutoholding.Size = New System.Drawing.Size(238, 22)
        Me.chkAutoholding.TabIndex = 52
        Me.chkAutoholding.Tag = "AutoHolding"
        Me.chkAutoholding.Text = "Auto Sale Invoice Holding"
        Me.chkAutoholding.UseVisualStyleBackColor = True
        '
        'ddlTouchScreenButton
        '
        Me.ddlTouchScreenButton.AccessibleDescription = "Text"
        Me.ddlTouchScreenButton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTouchScreenButton.FormattingEnabled = True
        Me.ddlTouchScreenButton.Items.AddRange(New Object() {"10", "20"})
        Me.ddlTouchScreenButton.Location = New System.Drawing.Point(709, 265)
        Me.ddlTouchScreenButton.Name = "ddlTouchScreenButton"
        Me.ddlTouchScreenButton.Size = New System.Drawing.Size(204, 21)
        Me.ddlTouchScreenButton.TabIndex = 51
        Me.ddlTouchScreenButton.Tag = "TouchScreenButton"
        '
        'lblTouchScreenNotes
        '
        Me.lblTouchScreenNotes.Location = New System.Drawing.Point(434, 291)
        Me.lblTouchScreenNotes.Name = "lblTouchScreenNotes"
        Me.lblTouchScreenNotes.Size = New System.Drawing.Size(202, 21)
        Me.lblTouchScreenNotes.TabIndex = 50
        Me.lblTouchScreenNotes.Text = "Touch Screen Notes"
        Me.lblTouchScreenNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTouchScreenButton
        '
        Me.lblTouchScreenButton.Location = New System.Drawing.Point(434, 265)
        Me.lblTouchScreenButton.Name = "lblTouchScreenButton"
        Me.lblTouchScreenButton.Size = New System.Drawing.Size(202, 21)
        Me.lblTouchScreenButton.TabIndex = 50
        Me.lblTouchScreenButton.Text = "Touch Screen Buttons"
        Me.lblTouchScreenButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDefultSaleUnit
        '
        Me.chkDefultSaleUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chkDefultSaleUnit.FormattingEnabled = True
        Me.chkDefultSaleUnit.Items.AddRange(New Object() {"None", "Single", "Pack"})
        Me.chkDefultSaleUnit.Location = New System.Drawing.Point(709, 142)
        Me.chkDefultSaleUnit.Name = "chkDefultSaleUnit"
        Me.chkDefultSaleUnit.Size = New System.Drawing.Size(204, 21)
        Me.chkDefultSaleUnit.TabIndex = 49
        Me.chkDefultSaleUnit.Tag = "DefultSaleUnit"
        '
        'lblDefaultSaleUnit
        '
        Me.lblDefaultSaleUnit.Location = New System.Drawing.Point(434, 142)
        Me.lblDefaultSaleUnit.Name = "lblDefaultSaleUnit"
        Me.lblDefaultSaleUnit.Size = New System.Drawing.Size(202, 21)
        Me.lblDefaultSaleUnit.TabIndex = 48
        Me.lblDefaultSaleUnit.Text = "Defult Sale Unit"
        Me.lblDefaultSaleUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkShowSaveConfirmMessage
        '
        Me.chkShowSaveConfirmMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowSaveConfirmMessage.Location = New System.Drawing.Point(57, 254)
        Me.chkShowSaveConfirmMessage.Name = "chkShowSaveConfirmMessage"
        Me.chkShowSaveConfirmMessage.Size = New System.Drawing.Size(238, 22)
        Me.chkShowSaveConfirmMessage.TabIndex = 45
        Me.chkShowSaveConfirmMessage.Tag = "ShowSaveConfirmMessage"
        Me.chkShowSaveConfirmMessage.Text = "Show Save Confirmation Message"
        Me.chkShowSaveConfirmMessage.UseVisualStyleBackColor = True
        '
        'chkEnableBatch
        '
        Me.chkEnableBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableBatch.Location = New System.Drawing.Point(57, 227)
        Me.chkEnableBatch.Name = "chkEnableBatch"
        Me.chkEnableBatch.Size = New System.Drawing.Size(238, 22)
        Me.chkEnableBatch.TabIndex = 45
        Me.chkEnableBatch.Tag = "EnableBatchOnSale"
        Me.chkEnableBatch.Text = "Enable Batch No On Sales"
        Me.chkEnableBatch.UseVisualStyleBackColor = True
        '
        'ddlDiscountMode
        '
        Me.ddlDiscountMode.AccessibleDescription = "Text"
        Me.ddlDiscountMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDiscountMode.FormattingEnabled = True
        Me.ddlDiscountMode.Location = New System.Drawing.Point(709, 116)
        Me.ddlDiscountMode.Name = "ddlDiscountMode"
        Me.ddlDiscountMode.Size = New System.Drawing.Size(204, 21)
        Me.ddlDiscountMode.TabIndex = 43
        Me.ddlDiscountMode.Tag = "ProductDiscountMode"
        '
        'lblDiscountMode
        '
        Me.lblDiscountMode.Location = New System.Drawing.Point(434, 116)
        Me.lblDiscountMode.Name = "lblDiscountMode"
        Me.lblDiscountMode.Size = New System.Drawing.Size(202, 21)
        Me.lblDiscountMode.TabIndex = 44
        Me.lblDiscountMode.Text = "Product Discount Mode"
        Me.lblDiscountMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNumericPad
        '
        Me.chkNumericPad.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNumericPad.Location = New System.Drawing.Point(434, 241)
        Me.chkNumericPad.Name = "chkNumericPad"
        Me.chkNumericPad.Size = New System.Drawing.Size(290, 22)
        Me.chkNumericPad.TabIndex = 42
        Me.chkNumericPad.Tag = "Enable_Touch_Pad"
        Me.chkNumericPad.Text = "Enable Numeric Pad"
        Me.chkNumericPad.UseVisualStyleBackColor = True
        '
        'dllPertroleumLineItems
        '
        Me.dllPertroleumLineItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dllPertroleumLineItems.FormattingEnabled = True
        Me.dllPertroleumLineItems.Location = New System.Drawing.Point(709, 169)
        Me.dllPertroleumLineItems.Name = "dllPertroleumLineItems"
        Me.dllPertroleumLineItems.Size = New System.Drawing.Size(204, 21)
        Me.dllPertroleumLineItems.TabIndex = 41
        Me.dllPertroleumLineItems.Tag = "PetroleumProductLineItem"
        '
        'lblPetrolProdLineItem
        '
        Me.lblPetrolProdLineItem.Location = New System.Drawing.Point(434, 169)
        Me.lblPetrolProdLineItem.Name = "lblPetrolProdLineItem"
        Me.lblPetrolProdLineItem.Size = New System.Drawing.Size(202, 21)
        Me.lblPetrolProdLineItem.TabIndex = 40
        Me.lblPetrolProdLineItem.Text = "Petroleum Product Line Item"
        Me.lblPetrolProdLineItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRestrictCostSales
        '
        Me.chkRestrictCostSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRestrictCostSales.Location = New System.Drawing.Point(57, 176)
        Me.chkRestrictCostSales.Name = "chkRestrictCostSales"
        Me.chkRestrictCostSales.Size = New System.Drawing.Size(238, 24)
        Me.chkRestrictCostSales.TabIndex = 39
        Me.chkRestrictCostSales.Tag = "RestrictBelowCostSales"
        Me.chkRestrictCostSales.Text = "Restrict Below Cost Sales"
        Me.chkRestrictCostSales.UseVisualStyleBackColor = True
        '
        'chkEnableStockRefreshOnSales
        '
        Me.chkEnableStockRefreshOnSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableStockRefreshOnSales.Location = New System.Drawing.Point(57, 150)
        Me.chkEnableStockRefreshOnSales.Name = "chkEnableStockRefreshOnSales"
        Me.chkEnableStockRefreshOnSales.Size = New System.Drawing.Size(238, 24)
        Me.chkEnableStockRefreshOnSales.TabIndex = 38
        Me.chkEnableStockRefreshOnSales.Tag = "EnableStockRefreshOnSales"
        Me.chkEnableStockRefreshOnSales.Text = "Enable Stock Refresh On Sales"
        Me.chkEnableStockRefreshOnSales.UseVisualStyleBackColor = True
        '
        'chkEnableTouchScreen
        '
        Me.chkEnableTouchScreen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableTouchScreen.Location = New System.Drawing.Point(434, 219)
        Me.chkEnableTouchScreen.Name = "chkEnableTouchScreen"
        Me.chkEnableTouchScreen.Size = New System.Drawing.Size(290, 22)
        Me.chkEnableTouchScreen.TabIndex = 37
        Me.chkEnableTouchScreen.Tag = "EnableTouchScreen"
        Me.chkEnableTouchScreen.Text = "Enable Touch Screen View"
        Me.chkEnableTouchScreen.UseVisualStyleBackColor = True
        '
        'chkSalesPersonRequire
        '
        Me.chkSalesPersonRequire.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSalesPersonRequire.Location = New System.Drawing.Point(57, 201)
        Me.chkSalesPersonRequire.Name = "chkSalesPersonRequire"
        Me.chkSalesPersonRequire.Size = New System.Drawing.Size(238, 22)
        Me.chkSalesPersonRequire.TabIndex = 37
        Me.chkSalesPersonRequire.Tag = "SalesPersonRequire"
        Me.chkSalesPersonRequire.Text = "Sales Person Require"
        Me.chkSalesPersonRequire.UseVisualStyleBackColor = True
        '
        'chkBlockNegInv
        '
        Me.chkBlockNegInv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBlockNegInv.Location = New System.Drawing.Point(57, 48)
        Me.chkBlockNegInv.Name = "chkBlockNegInv"
        Me.chkBlockNegInv.Size = New System.Drawing.Size(238, 22)
        Me.chkBlockNegInv.TabIndex = 36
        Me.chkBlockNegInv.Tag = "Block_Negative_Inventory_Sale"
        Me.chkBlockNegInv.Text = "Block Negative Inventory Sale"
        Me.chkBlockNegInv.UseVisualStyleBackColor = True
        '
        'chkDistinctItemsInSales
        '
        Me.chkDistinctItemsInSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDistinctItemsInSales.Location = New System.Drawing.Point(434, 196)
        Me.chkDistinctItemsInSales.Name = "chkDistinctItemsInSales"
        Me.chkDistinctItemsInSales.Size = New System.Drawing.Size(290, 22)
        Me.chkDistinctItemsInSales.TabIndex = 35
        Me.chkDistinctItemsInSales.Tag = "Distinct_items_in_Sales"
        Me.chkDistinctItemsInSales.Text = "Distinct Items in Sales and Return"
        Me.chkDistinctItemsInSales.UseVisualStyleBackColor = True
        '
        'ddlDefaultScanningMode
        '
        Me.ddlDefaultScanningMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDefaultScanningMode.FormattingEnabled = True
        Me.ddlDefaultScanningMode.Location = New System.Drawing.Point(709, 89)
        Me.ddlDefaultScanningMode.Name = "ddlDefaultScanningMode"
        Me.ddlDefaultScanningMode.Size = New System.Drawing.Size(204, 21)
        Me.ddlDefaultScanningMode.TabIndex = 33
        Me.ddlDefaultScanningMode.Tag = "Defualt_Scanning_Mode"
        '
        'lblDefaultScanningMode
        '
        Me.lblDefaultScanningMode.Location = New System.Drawing.Point(434, 89)
        Me.lblDefaultScanningMode.Name = "lblDefaultScanningMode"
        Me.lblDefaultScanningMode.Size = New System.Drawing.Size(202, 21)
        Me.lblDefaultScanningMode.TabIndex = 34
        Me.lblDefaultScanningMode.Text = "Scanning Mode"
        Me.lblDefaultScanningMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAdjustmentLimit
        '
        Me.lblAdjustmentLimit.Location = New System.Drawing.Point(434, 68)
        Me.lblAdjustmentLimit.Name = "lblAdjustmentLimit"
        Me.lblAdjustmentLimit.Size = New System.Drawing.Size(271, 13)
        Me.lblAdjustmentLimit.TabIndex = 32
        Me.lblAdjustmentLimit.Text = "Adjustment Limit"
        Me.lblAdjustmentLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTouchScreenNotes
        '
        Me.txtTouchScreenNotes.Location = New System.Drawing.Point(709, 292)
        Me.txtTouchScreenNotes.MaxLength = 250
        Me.txtTouchScreenNotes.Multiline = True
        Me.txtTouchScreenNotes.Name = "txtTouchScreenNotes"
        Me.txtTouchScreenNotes.Size = New System.Drawing.Size(204, 41)
        Me.txtTouchScreenNotes.TabIndex = 31
        Me.txtTouchScreenNotes.Tag = "TouchScreenNotes"
        '
        'txtAdjustmentLimit
        '
        Me.txtAdjustmentLimit.Location = New System.Drawing.Point(709, 64)
        Me.txtAdjustmentLimit.MaxLength = 6
        Me.txtAdjustmentLimit.Name = "txtAdjustmentLimit"
        Me.txtAdjustmentLimit.Size = New System.Drawing.Size(204, 20)
        Me.txtAdjustmentLimit.TabIndex = 31
        Me.txtAdjustmentLimit.Tag = "AdjustmentLimit"
        '
        'chkShowCutPieceDiscount
        '
        Me.chkShowCutPieceDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowCutPieceDiscount.Location = New System.Drawing.Point(57, 306)
        Me.chkShowCutPieceDiscount.Name = "chkShowCutPieceDiscount"
        Me.chkShowCutPieceDiscount.Size = New System.Drawing.Size(238, 24)
        Me.chkShowCutPieceDiscount.TabIndex = 30
        Me.chkShowCutPieceDiscount.Tag = "ShowCutPieceDiscount"
        Me.chkShowCutPieceDiscount.Text = "Show Cut Piece Discount Checkbox"
        Me.chkShowCutPieceDiscount.UseVisualStyleBackColor = True
        '
        'chkClearSalesPerson
        '
        Me.chkClearSalesPerson.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkClearSalesPerson.Location = New System.Drawing.Point(57, 126)
        Me.chkClearSalesPerson.Name = "chkClearSalesPerson"
        Me.chkClearSalesPerson.Size = New System.Drawing.Size(238, 24)
        Me.chkClearSalesPerson.TabIndex = 6
        Me.chkClearSalesPerson.Tag = "IsClearSalesPerson"
        Me.chkClearSalesPerson.Text = "Enable Clear Salesperson on Save"
        Me.chkClearSalesPerson.UseVisualStyleBackColor = True
        '
        'chkEnableSalesPerson
        '
        Me.chkEnableSalesPerson.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableSalesPerson.Location = New System.Drawing.Point(57, 102)
        Me.chkEnableSalesPerson.Name = "chkEnableSalesPerson"
        Me.chkEnableSalesPerson.Size = New System.Drawing.Size(238, 24)
        Me.chkEnableSalesPerson.TabIndex = 5
        Me.chkEnableSalesPerson.Tag = "IsShowSalePerson"
        Me.chkEnableSalesPerson.Text = "Enable Salesperson"
        Me.chkEnableSalesPerson.UseVisualStyleBackColor = True
        '
        'chkPrdPicture
        '
        Me.chkPrdPicture.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrdPicture.Location = New System.Drawing.Point(57, 74)
        Me.chkPrdPicture.Name = "chkPrdPicture"
        Me.chkPrdPicture.Size = New System.Drawing.Size(238, 24)
        Me.chkPrdPicture.TabIndex = 4
        Me.chkPrdPicture.Tag = "IsShowPictureOnPOS"
        Me.chkPrdPicture.Text = "Show Product's Picture on Scan"
        Me.chkPrdPicture.UseVisualStyleBackColor = True
        '
        'ddlEntrySeq
        '
        Me.ddlEntrySeq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEntrySeq.FormattingEnabled = True
        Me.ddlEntrySeq.Location = New System.Drawing.Point(709, 13)
        Me.ddlEntrySeq.Name = "ddlEntrySeq"
        Me.ddlEntrySeq.Size = New System.Drawing.Size(204, 21)
        Me.ddlEntrySeq.TabIndex = 11
        Me.ddlEntrySeq.Tag = "IsEnableQty"
        '
        'lblEntrySeq
        '
        Me.lblEntrySeq.Location = New System.Drawing.Point(434, 13)
        Me.lblEntrySeq.Name = "lblEntrySeq"
        Me.lblEntrySeq.Size = New System.Drawing.Size(250, 21)
        Me.lblEntrySeq.TabIndex = 16
        Me.lblEntrySeq.Text = "Entry Sequence"
        Me.lblEntrySeq.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNegativeInvMsg
        '
        Me.chkNegativeInvMsg.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNegativeInvMsg.Location = New System.Drawing.Point(57, 20)
        Me.chkNegativeInvMsg.Name = "chkNegativeInvMsg"
        Me.chkNegativeInvMsg.Size = New System.Drawing.Size(238, 24)
        Me.chkNegativeInvMsg.TabIndex = 0
        Me.chkNegativeInvMsg.Tag = "IsShowShopInvMsg"
        Me.chkNegativeInvMsg.Text = "Show Negative Inventory Message"
        Me.chkNegativeInvMsg.UseVisualStyleBackColor = True
        '
        'TabPgInvoice
        '
        Me.TabPgInvoice.Controls.Add(Me.GroupBox8)
        Me.TabPgInvoice.Location = New System.Drawing.Point(4, 22)
        Me.TabPgInvoice.Name = "TabPgInvoice"
        Me.TabPgInvoice.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgInvoice.TabIndex = 4
        Me.TabPgInvoice.Text = "Invoice"
        Me.TabPgInvoice.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Button3)
        Me.GroupBox8.Controls.Add(Me.chkShowInvoiceLogo)
        Me.GroupBox8.Controls.Add(Me.lblInvoiceCaption)
        Me.GroupBox8.Controls.Add(Me.ChkInvoiceHeader)
        Me.GroupBox8.Controls.Add(Me.ChkPrintProdCode)
        Me.GroupBox8.Controls.Add(Me.chkPrintPreview)
        Me.GroupBox8.Controls.Add(Me.chkPrintInv)
        Me.GroupBox8.Controls.Add(Me.chkPrintPrdName)
        Me.GroupBox8.Controls.Add(Me.chkSqlInvoice)
        Me.GroupBox8.Controls.Add(Me.chkAssingInvNo)
        Me.GroupBox8.Controls.Add(Me.grpInvoiceFooter)
        Me.GroupBox8.Controls.Add(Me.lblNoOfInvoices)
        Me.GroupBox8.Controls.Add(Me.txtNoOfInvoices)
        Me.GroupBox8.Controls.Add(Me.lblCaption)
        Me.GroupBox8.Controls.Add(Me.txtCaption)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1005, 523)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ImageKey = "Help.ico"
        Me.Button3.ImageList = Me.ImageList1
        Me.Button3.Location = New System.Drawing.Point(253, 258)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(20, 20)
        Me.Button3.TabIndex = 49
        Me.Button3.TabStop = False
        Me.Button3.Tag = "HideText"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'chkShowInvoiceLogo
        '
        Me.chkShowInvoiceLogo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowInvoiceLogo.Location = New System.Drawing.Point(42, 256)
        Me.chkShowInvoiceLogo.Name = "chkShowInvoiceLogo"
        Me.chkShowInvoiceLogo.Size = New System.Drawing.Size(203, 24)
        Me.chkShowInvoiceLogo.TabIndex = 15
        Me.chkShowInvoiceLogo.Tag = "ShowLogoOnInvoice"
        Me.chkShowInvoiceLogo.Text = "Show Company Logo On Invoice"
        Me.chkShowInvoiceLogo.UseVisualStyleBackColor = True
        '
        'lblInvoiceCaption
        '
        Me.lblInvoiceCaption.Location = New System.Drawing.Point(41, 82)
        Me.lblInvoiceCaption.Name = "lblInvoiceCaption"
        Me.lblInvoiceCaption.Size = New System.Drawing.Size(122, 15)
        Me.lblInvoiceCaption.TabIndex = 14
        Me.lblInvoiceCaption.Text = "Invoice Caption"
        '
        'ChkInvoiceHeader
        '
        Me.ChkInvoiceHeader.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkInvoiceHeader.Location = New System.Drawing.Point(41, 149)
        Me.ChkInvoiceHeader.Name = "ChkInvoiceHeader"
        Me.ChkInvoiceHeader.Size = New System.Drawing.Size(203, 24)
        Me.ChkInvoiceHeader.TabIndex = 12
        Me.ChkInvoiceHeader.Tag = "ShowInvoiceHeader"
        Me.ChkInvoiceHeader.Text = "Print Name and Address on invoice"
        Me.ChkInvoiceHeader.UseVisualStyleBackColor = True
        '
        'ChkPrintProdCode
        '
        Me.ChkPrintProdCode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrintProdCode.Location = New System.Drawing.Point(41, 103)
        Me.ChkPrintProdCode.Name = "ChkPrintProdCode"
        Me.ChkPrintProdCode.Size = New System.Drawing.Size(203, 24)
        Me.ChkPrintProdCode.TabIndex = 11
        Me.ChkPrintProdCode.Tag = "ShowProductCode_OnInvoice"
        Me.ChkPrintProdCode.Text = "Print Product Code"
        Me.ChkPrintProdCode.UseVisualStyleBackColor = True
        '
        'chkPrintPreview
        '
        Me.chkPrintPreview.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintPreview.Location = New System.Drawing.Point(41, 200)
        Me.chkPrintPreview.Name = "chkPrintPreview"
        Me.chkPrintPreview.Size = New System.Drawing.Size(203, 24)
        Me.chkPrintPreview.TabIndex = 4
        Me.chkPrintPreview.Tag = "EnablePrintPreviewInvoice"
        Me.chkPrintPreview.Text = "Enable Print Preview Invoice"
        Me.chkPrintPreview.UseVisualStyleBackColor = True
        '
        'chkPrintInv
        '
        Me.chkPrintInv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintInv.Location = New System.Drawing.Point(41, 173)
        Me.chkPrintInv.Name = "chkPrintInv"
        Me.chkPrintInv.Size = New System.Drawing.Size(203, 24)
        Me.chkPrintInv.TabIndex = 3
        Me.chkPrintInv.Tag = "EnablePrintInvoice"
        Me.chkPrintInv.Text = "Enable Print Invoice"
        Me.chkPrintInv.UseVisualStyleBackColor = True
        '
        'chkPrintPrdName
        '
        Me.chkPrintPrdName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintPrdName.Location = New System.Drawing.Point(41, 127)
        Me.chkPrintPrdName.Name = "chkPrintPrdName"
        Me.chkPrintPrdName.Size = New System.Drawing.Size(203, 24)
        Me.chkPrintPrdName.TabIndex = 2
        Me.chkPrintPrdName.Tag = "Invoice_Product_Name"
        Me.chkPrintPrdName.Text = "Print Product Name"
        Me.chkPrintPrdName.UseVisualStyleBackColor = True
        '
        'chkSqlInvoice
        '
        Me.chkSqlInvoice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSqlInvoice.Location = New System.Drawing.Point(41, 33)
        Me.chkSqlInvoice.Name = "chkSqlInvoice"
        Me.chkSqlInvoice.Size = New System.Drawing.Size(203, 24)
        Me.chkSqlInvoice.TabIndex = 0
        Me.chkSqlInvoice.Tag = "EnableSQLServer2005Reporting"
        Me.chkSqlInvoice.Text = "Use Enhanced Invoice"
        Me.chkSqlInvoice.UseVisualStyleBackColor = True
        '
        'chkAssingInvNo
        '
        Me.chkAssingInvNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAssingInvNo.Location = New System.Drawing.Point(41, 52)
        Me.chkAssingInvNo.Name = "chkAssingInvNo"
        Me.chkAssingInvNo.Size = New System.Drawing.Size(203, 24)
        Me.chkAssingInvNo.TabIndex = 0
        Me.chkAssingInvNo.Tag = "Assign Invoice No To All"
        Me.chkAssingInvNo.Text = "Assign Invoice Number"
        Me.chkAssingInvNo.UseVisualStyleBackColor = True
        '
        'grpInvoiceFooter
        '
        Me.grpInvoiceFooter.Controls.Add(Me.txtInvFooter)
        Me.grpInvoiceFooter.Location = New System.Drawing.Point(41, 295)
        Me.grpInvoiceFooter.Name = "grpInvoiceFooter"
        Me.grpInvoiceFooter.Size = New System.Drawing.Size(652, 115)
        Me.grpInvoiceFooter.TabIndex = 3
        Me.grpInvoiceFooter.TabStop = False
        Me.grpInvoiceFooter.Text = "Invoice Footer Text"
        '
        'txtInvFooter
        '
        Me.txtInvFooter.Location = New System.Drawing.Point(6, 19)
        Me.txtInvFooter.MaxLength = 250
        Me.txtInvFooter.Multiline = True
        Me.txtInvFooter.Name = "txtInvFooter"
        Me.txtInvFooter.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInvFooter.Size = New System.Drawing.Size(640, 86)
        Me.txtInvFooter.TabIndex = 0
        Me.txtInvFooter.Tag = "Invoice_Footer_1"
        '
        'lblNoOfInvoices
        '
        Me.lblNoOfInvoices.Location = New System.Drawing.Point(41, 233)
        Me.lblNoOfInvoices.Name = "lblNoOfInvoices"
        Me.lblNoOfInvoices.Size = New System.Drawing.Size(145, 17)
        Me.lblNoOfInvoices.TabIndex = 10
        Me.lblNoOfInvoices.Text = "Number of Invoice Copies"
        '
        'txtNoOfInvoices
        '
        Me.txtNoOfInvoices.Location = New System.Drawing.Point(230, 230)
        Me.txtNoOfInvoices.MaxLength = 2
        Me.txtNoOfInvoices.Name = "txtNoOfInvoices"
        Me.txtNoOfInvoices.Size = New System.Drawing.Size(212, 20)
        Me.txtNoOfInvoices.TabIndex = 5
        Me.txtNoOfInvoices.Tag = "NoofInvoiceCopies"
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(41, 57)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(100, 15)
        Me.lblCaption.TabIndex = 7
        Me.lblCaption.Text = "Caption"
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(230, 77)
        Me.txtCaption.MaxLength = 50
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(212, 20)
        Me.txtCaption.TabIndex = 1
        Me.txtCaption.Tag = "Invoice_Caption"
        '
        'TabPgCustomerClub
        '
        Me.TabPgCustomerClub.Controls.Add(Me.GroupBox10)
        Me.TabPgCustomerClub.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerClub.Name = "TabPgCustomerClub"
        Me.TabPgCustomerClub.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgCustomerClub.TabIndex = 5
        Me.TabPgCustomerClub.Text = "Customer Club"
        Me.TabPgCustomerClub.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.chkMultiCustomerDisc)
        Me.GroupBox10.Controls.Add(Me.chkVisibleCustInfo)
        Me.GroupBox10.Controls.Add(Me.picSignature)
        Me.GroupBox10.Controls.Add(Me.btnSignature)
        Me.GroupBox10.Controls.Add(Me.lblCardSignautre)
        Me.GroupBox10.Controls.Add(Me.lblCustomerCardExp)
        Me.GroupBox10.Controls.Add(Me.txtCardSignature)
        Me.GroupBox10.Controls.Add(Me.dtpCardExpiry)
        Me.GroupBox10.Controls.Add(Me.chkEnableSimpleCustInfo)
        Me.GroupBox10.Controls.Add(Me.chkAllowCustomer)
        Me.GroupBox10.Controls.Add(Me.chkCustomerLedger)
        Me.GroupBox10.Controls.Add(Me.chkCustomerClub)
        Me.GroupBox10.Controls.Add(Me.chkCustomerCardSecurity)
        Me.GroupBox10.Controls.Add(Me.grpSignature)
        Me.GroupBox10.Controls.Add(Me.lblMembershipFee)
        Me.GroupBox10.Controls.Add(Me.txtMemberShipFee)
        Me.GroupBox10.Controls.Add(Me.lblRenewalFee)
        Me.GroupBox10.Controls.Add(Me.txtRenewalFee)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(996, 523)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        '
        'chkMultiCustomerDisc
        '
        Me.chkMultiCustomerDisc.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMultiCustomerDisc.Location = New System.Drawing.Point(41, 182)
        Me.chkMultiCustomerDisc.Name = "chkMultiCustomerDisc"
        Me.chkMultiCustomerDisc.Size = New System.Drawing.Size(232, 22)
        Me.chkMultiCustomerDisc.TabIndex = 31
        Me.chkMultiCustomerDisc.Tag = "Multiple_Customer_Disc"
        Me.chkMultiCustomerDisc.Text = "Multiple Customer Discount %"
        Me.chkMultiCustomerDisc.UseVisualStyleBackColor = True
        '
        'chkVisibleCustInfo
        '
        Me.chkVisibleCustInfo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVisibleCustInfo.Location = New System.Drawing.Point(41, 158)
        Me.chkVisibleCustInfo.Name = "chkVisibleCustInfo"
        Me.chkVisibleCustInfo.Size = New System.Drawing.Size(232, 22)
        Me.chkVisibleCustInfo.TabIndex = 30
        Me.chkVisibleCustInfo.Tag = "VisibleCustomerPersonalInfo"
        Me.chkVisibleCustInfo.Text = "Visible Customer Personal Information"
        Me.chkVisibleCustInfo.UseVisualStyleBackColor = True
        '
        'picSignature
        '
        Me.picSignature.Location = New System.Drawing.Point(572, 46)
        Me.picSignature.Name = "picSignature"
        Me.picSignature.Size = New System.Drawing.Size(32, 163)
        Me.picSignature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSignature.TabIndex = 29
        Me.picSignature.TabStop = False
        '
        'btnSignature
        '
        Me.btnSignature.Location = New System.Drawing.Point(497, 287)
        Me.btnSignature.Name = "btnSignature"
        Me.btnSignature.Size = New System.Drawing.Size(27, 23)
        Me.btnSignature.TabIndex = 8
        Me.btnSignature.Text = "---"
        Me.btnSignature.UseVisualStyleBackColor = True
        '
        'lblCardSignautre
        '
        Me.lblCardSignautre.Location = New System.Drawing.Point(41, 292)
        Me.lblCardSignautre.Name = "lblCardSignautre"
        Me.lblCardSignautre.Size = New System.Drawing.Size(212, 20)
        Me.lblCardSignautre.TabIndex = 27
        Me.lblCardSignautre.Text = "Card Issue Signature"
        '
        'lblCustomerCardExp
        '
        Me.lblCustomerCardExp.Location = New System.Drawing.Point(41, 267)
        Me.lblCustomerCardExp.Name = "lblCustomerCardExp"
        Me.lblCustomerCardExp.Size = New System.Drawing.Size(140, 20)
        Me.lblCustomerCardExp.TabIndex = 26
        Me.lblCustomerCardExp.Text = "Customer Card Expiry"
        '
        'txtCardSignature
        '
        Me.txtCardSignature.Location = New System.Drawing.Point(259, 288)
        Me.txtCardSignature.MaxLength = 5
        Me.txtCardSignature.Name = "txtCardSignature"
        Me.txtCardSignature.Size = New System.Drawing.Size(236, 20)
        Me.txtCardSignature.TabIndex = 25
        '
        'dtpCardExpiry
        '
        Me.dtpCardExpiry.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCardExpiry.Location = New System.Drawing.Point(259, 262)
        Me.dtpCardExpiry.Name = "dtpCardExpiry"
        Me.dtpCardExpiry.Size = New System.Drawing.Size(112, 20)
        Me.dtpCardExpiry.TabIndex = 7
        '
        'chkEnableSimpleCustInfo
        '
        Me.chkEnableSimpleCustInfo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableSimpleCustInfo.Location = New System.Drawing.Point(41, 131)
        Me.chkEnableSimpleCustInfo.Name = "chkEnableSimpleCustInfo"
        Me.chkEnableSimpleCustInfo.Size = New System.Drawing.Size(232, 22)
        Me.chkEnableSimpleCustInfo.TabIndex = 4
        Me.chkEnableSimpleCustInfo.Tag = "IsEnableMemberInfoNew"
        Me.chkEnableSimpleCustInfo.Text = "Enable Simple Customer Information"
        Me.chkEnableSimpleCustInfo.UseVisualStyleBackColor = True
        '
        'chkAllowCustomer
        '
        Me.chkAllowCustomer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowCustomer.Location = New System.Drawing.Point(41, 103)
        Me.chkAllowCustomer.Name = "chkAllowCustomer"
        Me.chkAllowCustomer.Size = New System.Drawing.Size(232, 24)
        Me.chkAllowCustomer.TabIndex = 3
        Me.chkAllowCustomer.Tag = "ExpiredMembershipSaleInvoice"
        Me.chkAllowCustomer.Text = "Allow Expired Customer on Sales Invoice"
        Me.chkAllowCustomer.UseVisualStyleBackColor = True
        '
        'chkCustomerLedger
        '
        Me.chkCustomerLedger.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomerLedger.Location = New System.Drawing.Point(41, 73)
        Me.chkCustomerLedger.Name = "chkCustomerLedger"
        Me.chkCustomerLedger.Size = New System.Drawing.Size(232, 24)
        Me.chkCustomerLedger.TabIndex = 2
        Me.chkCustomerLedger.Tag = "IsEnableCustomerModule"
        Me.chkCustomerLedger.Text = "Enable Customer Ledger"
        Me.chkCustomerLedger.UseVisualStyleBackColor = True
        '
        'chkCustomerClub
        '
        Me.chkCustomerClub.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomerClub.Location = New System.Drawing.Point(41, 46)
        Me.chkCustomerClub.Name = "chkCustomerClub"
        Me.chkCustomerClub.Size = New System.Drawing.Size(232, 24)
        Me.chkCustomerClub.TabIndex = 1
        Me.chkCustomerClub.Tag = "Member_Module"
        Me.chkCustomerClub.Text = "Enable Customer Club"
        Me.chkCustomerClub.UseVisualStyleBackColor = True
        '
        'chkCustomerCardSecurity
        '
        Me.chkCustomerCardSecurity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomerCardSecurity.Location = New System.Drawing.Point(41, 19)
        Me.chkCustomerCardSecurity.Name = "chkCustomerCardSecurity"
        Me.chkCustomerCardSecurity.Size = New System.Drawing.Size(232, 24)
        Me.chkCustomerCardSecurity.TabIndex = 0
        Me.chkCustomerCardSecurity.Tag = "IsMembershipSecurity"
        Me.chkCustomerCardSecurity.Text = "Enable Customer Card Security"
        Me.chkCustomerCardSecurity.UseVisualStyleBackColor = True
        '
        'grpSignature
        '
        Me.grpSignature.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSignature.Location = New System.Drawing.Point(537, 38)
        Me.grpSignature.Name = "grpSignature"
        Me.grpSignature.Size = New System.Drawing.Size(29, 171)
        Me.grpSignature.TabIndex = 3
        Me.grpSignature.TabStop = False
        Me.grpSignature.Text = "Signature"
        '
        'lblMembershipFee
        '
        Me.lblMembershipFee.Location = New System.Drawing.Point(41, 213)
        Me.lblMembershipFee.Name = "lblMembershipFee"
        Me.lblMembershipFee.Size = New System.Drawing.Size(122, 15)
        Me.lblMembershipFee.TabIndex = 10
        Me.lblMembershipFee.Text = "Membership Fee"
        '
        'txtMemberShipFee
        '
        Me.txtMemberShipFee.Location = New System.Drawing.Point(259, 210)
        Me.txtMemberShipFee.MaxLength = 7
        Me.txtMemberShipFee.Name = "txtMemberShipFee"
        Me.txtMemberShipFee.Size = New System.Drawing.Size(236, 20)
        Me.txtMemberShipFee.TabIndex = 5
        '
        'lblRenewalFee
        '
        Me.lblRenewalFee.Location = New System.Drawing.Point(41, 239)
        Me.lblRenewalFee.Name = "lblRenewalFee"
        Me.lblRenewalFee.Size = New System.Drawing.Size(100, 15)
        Me.lblRenewalFee.TabIndex = 7
        Me.lblRenewalFee.Text = "Renewal Fee"
        '
        'txtRenewalFee
        '
        Me.txtRenewalFee.Location = New System.Drawing.Point(259, 236)
        Me.txtRenewalFee.MaxLength = 7
        Me.txtRenewalFee.Name = "txtRenewalFee"
        Me.txtRenewalFee.Size = New System.Drawing.Size(236, 20)
        Me.txtRenewalFee.TabIndex = 6
        '
        'TabPgExtDevice
        '
        Me.TabPgExtDevice.Controls.Add(Me.GroupBox9)
        Me.TabPgExtDevice.Controls.Add(Me.grpCashDrawer)
        Me.TabPgExtDevice.Controls.Add(Me.grpDisplayUnit)
        Me.TabPgExtDevice.Location = New System.Drawing.Point(4, 22)
        Me.TabPgExtDevice.Name = "TabPgExtDevice"
        Me.TabPgExtDevice.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgExtDevice.TabIndex = 6
        Me.TabPgExtDevice.Text = "External Device"
        Me.TabPgExtDevice.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ddlMobileSMS)
        Me.GroupBox9.Controls.Add(Me.chkMobileSMS)
        Me.GroupBox9.Controls.Add(Me.Label1)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(8, 335)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(996, 194)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Mobile / GPRS Modem"
        '
        'ddlMobileSMS
        '
        Me.ddlMobileSMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlMobileSMS.FormattingEnabled = True
        Me.ddlMobileSMS.Location = New System.Drawing.Point(257, 84)
        Me.ddlMobileSMS.Name = "ddlMobileSMS"
        Me.ddlMobileSMS.Size = New System.Drawing.Size(212, 21)
        Me.ddlMobileSMS.TabIndex = 3
        Me.ddlMobileSMS.Tag = "MobilePort"
        '
        'chkMobileSMS
        '
        Me.chkMobileSMS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMobileSMS.Location = New System.Drawing.Point(41, 46)
        Me.chkMobileSMS.Name = "chkMobileSMS"
        Me.chkMobileSMS.Size = New System.Drawing.Size(232, 24)
        Me.chkMobileSMS.TabIndex = 2
        Me.chkMobileSMS.Tag = "IsEnableMobileSMS"
        Me.chkMobileSMS.Text = "Enable SMS Service"
        Me.chkMobileSMS.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(41, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 15)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Mobile / GPRS Port"
        '
        'grpCashDrawer
        '
        Me.grpCashDrawer.Controls.Add(Me.ddlCashDrawerPort)
        Me.grpCashDrawer.Controls.Add(Me.chkCashDrawer)
        Me.grpCashDrawer.Controls.Add(Me.lblCashPort)
        Me.grpCashDrawer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCashDrawer.Location = New System.Drawing.Point(8, 169)
        Me.grpCashDrawer.Name = "grpCashDrawer"
        Me.grpCashDrawer.Size = New System.Drawing.Size(996, 160)
        Me.grpCashDrawer.TabIndex = 5
        Me.grpCashDrawer.TabStop = False
        Me.grpCashDrawer.Text = "Cash Drawer"
        '
        'ddlCashDrawerPort
        '
        Me.ddlCashDrawerPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCashDrawerPort.FormattingEnabled = True
        Me.ddlCashDrawerPort.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ddlCashDrawerPort.Location = New System.Drawing.Point(257, 84)
        Me.ddlCashDrawerPort.Name = "ddlCashDrawerPort"
        Me.ddlCashDrawerPort.Size = New System.Drawing.Size(212, 21)
        Me.ddlCashDrawerPort.TabIndex = 3
        Me.ddlCashDrawerPort.Tag = "CashDrawerPort"
        '
        'chkCashDrawer
        '
        Me.chkCashDrawer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCashDrawer.Location = New System.Drawing.Point(41, 46)
        Me.chkCashDrawer.Name = "chkCashDrawer"
        Me.chkCashDrawer.Size = New System.Drawing.Size(232, 24)
        Me.chkCashDrawer.TabIndex = 2
        Me.chkCashDrawer.Tag = "IsEnableCashDrawer"
        Me.chkCashDrawer.Text = "Enable Cash Drawer"
        Me.chkCashDrawer.UseVisualStyleBackColor = True
        '
        'lblCashPort
        '
        Me.lblCashPort.Location = New System.Drawing.Point(41, 90)
        Me.lblCashPort.Name = "lblCashPort"
        Me.lblCashPort.Size = New System.Drawing.Size(122, 15)
        Me.lblCashPort.TabIndex = 10
        Me.lblCashPort.Text = "Cash Drawer Port"
        '
        'grpDisplayUnit
        '
        Me.grpDisplayUnit.Controls.Add(Me.ddlCusotmerDisplay)
        Me.grpDisplayUnit.Controls.Add(Me.chkDisplayUnit)
        Me.grpDisplayUnit.Controls.Add(Me.lblCustomerDisplay)
        Me.grpDisplayUnit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDisplayUnit.Location = New System.Drawing.Point(8, 3)
        Me.grpDisplayUnit.Name = "grpDisplayUnit"
        Me.grpDisplayUnit.Size = New System.Drawing.Size(996, 160)
        Me.grpDisplayUnit.TabIndex = 4
        Me.grpDisplayUnit.TabStop = False
        Me.grpDisplayUnit.Text = "Customer Display Unit"
        '
        'ddlCusotmerDisplay
        '
        Me.ddlCusotmerDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCusotmerDisplay.FormattingEnabled = True
        Me.ddlCusotmerDisplay.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ddlCusotmerDisplay.Location = New System.Drawing.Point(257, 84)
        Me.ddlCusotmerDisplay.Name = "ddlCusotmerDisplay"
        Me.ddlCusotmerDisplay.Size = New System.Drawing.Size(212, 21)
        Me.ddlCusotmerDisplay.TabIndex = 1
        Me.ddlCusotmerDisplay.Tag = "DisplayUnitPort"
        '
        'chkDisplayUnit
        '
        Me.chkDisplayUnit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDisplayUnit.Location = New System.Drawing.Point(41, 46)
        Me.chkDisplayUnit.Name = "chkDisplayUnit"
        Me.chkDisplayUnit.Size = New System.Drawing.Size(232, 24)
        Me.chkDisplayUnit.TabIndex = 0
        Me.chkDisplayUnit.Tag = "IsCustomerDisplay"
        Me.chkDisplayUnit.Text = "Enable Customer Display Unit"
        Me.chkDisplayUnit.UseVisualStyleBackColor = True
        '
        'lblCustomerDisplay
        '
        Me.lblCustomerDisplay.Location = New System.Drawing.Point(41, 90)
        Me.lblCustomerDisplay.Name = "lblCustomerDisplay"
        Me.lblCustomerDisplay.Size = New System.Drawing.Size(122, 15)
        Me.lblCustomerDisplay.TabIndex = 10
        Me.lblCustomerDisplay.Text = "Customer Diplay Unit Port"
        '
        'TabPgGL
        '
        Me.TabPgGL.Controls.Add(Me.grpGLMapping)
        Me.TabPgGL.Controls.Add(Me.grpTaxes)
        Me.TabPgGL.Controls.Add(Me.grpExpense)
        Me.TabPgGL.Controls.Add(Me.grpSystem)
        Me.TabPgGL.Controls.Add(Me.grpLineItem)
        Me.TabPgGL.Location = New System.Drawing.Point(4, 22)
        Me.TabPgGL.Name = "TabPgGL"
        Me.TabPgGL.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgGL.TabIndex = 7
        Me.TabPgGL.Text = "GL Integration"
        Me.TabPgGL.UseVisualStyleBackColor = True
        '
        'grpGLMapping
        '
        Me.grpGLMapping.Controls.Add(Me.lblSupplierAccTitle)
        Me.grpGLMapping.Controls.Add(Me.lblCustomerAccTitle)
        Me.grpGLMapping.Controls.Add(Me.UiCtrlGLSupplierAccHead)
        Me.grpGLMapping.Controls.Add(Me.lblSupplierAccHead)
        Me.grpGLMapping.Controls.Add(Me.UiCtrlGLCustomerAccHead)
        Me.grpGLMapping.Controls.Add(Me.lblCustomerAccHead)
        Me.grpGLMapping.Controls.Add(Me.chkCreateCusSupinGLtoo)
        Me.grpGLMapping.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpGLMapping.Location = New System.Drawing.Point(3, 366)
        Me.grpGLMapping.Name = "grpGLMapping"
        Me.grpGLMapping.Size = New System.Drawing.Size(505, 162)
        Me.grpGLMapping.TabIndex = 19
        Me.grpGLMapping.TabStop = False
        Me.grpGLMapping.Text = "Mapping Customer/Supplier Account of Zenbevel with GL"
        '
        'lblSupplierAccTitle
        '
        Me.lblSupplierAccTitle.AutoSize = True
        Me.lblSupplierAccTitle.Location = New System.Drawing.Point(318, 97)
        Me.lblSupplierAccTitle.Name = "lblSupplierAccTitle"
        Me.lblSupplierAccTitle.Size = New System.Drawing.Size(0, 13)
        Me.lblSupplierAccTitle.TabIndex = 24
        '
        'lblCustomerAccTitle
        '
        Me.lblCustomerAccTitle.AutoSize = True
        Me.lblCustomerAccTitle.Location = New System.Drawing.Point(315, 69)
        Me.lblCustomerAccTitle.Name = "lblCustomerAccTitle"
        Me.lblCustomerAccTitle.Size = New System.Drawing.Size(0, 13)
        Me.lblCustomerAccTitle.TabIndex = 23
        '
        'UiCtrlGLSupplierAccHead
        '
        Me.UiCtrlGLSupplierAccHead.AccountNameLabel = Me.lblSupplierAccTitle
        Me.UiCtrlGLSupplierAccHead.GLAccountID = 0
        Me.UiCtrlGLSupplierAccHead.Location = New System.Drawing.Point(183, 91)
        Me.UiCtrlGLSupplierAccHead.Name = "UiCtrlGLSupplierAccHead"
        Me.UiCtrlGLSupplierAccHead.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.ThirdLevel
        Me.UiCtrlGLSupplierAccHead.Size = New System.Drawing.Size(129, 20)
        Me.UiCtrlGLSupplierAccHead.TabIndex = 20
        Me.UiCtrlGLSupplierAccHead.Tag = "SupplierSubSubAccHead"
        '
        'lblSupplierAccHead
        '
        Me.lblSupplierAccHead.Location = New System.Drawing.Point(9, 96)
        Me.lblSupplierAccHead.Name = "lblSupplierAccHead"
        Me.lblSupplierAccHead.Size = New System.Drawing.Size(164, 15)
        Me.lblSupplierAccHead.TabIndex = 21
        Me.lblSupplierAccHead.Text = "Supplier Sub Sub Account Head in GL"
        '
        'UiCtrlGLCustomerAccHead
        '
        Me.UiCtrlGLCustomerAccHead.AccountNameLabel = Me.lblCustomerAccTitle
        Me.UiCtrlGLCustomerAccHead.GLAccountID = 0
        Me.UiCtrlGLCustomerAccHead.Location = New System.Drawing.Point(183, 63)
        Me.UiCtrlGLCustomerAccHead.Name = "UiCtrlGLCustomerAccHead"
        Me.UiCtrlGLCustomerAccHead.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.ThirdLevel
        Me.UiCtrlGLCustomerAccHead.Size = New System.Drawing.Size(129, 20)
        Me.UiCtrlGLCustomerAccHead.TabIndex = 9
        Me.UiCtrlGLCustomerAccHead.Tag = "CustomerSubSubAccHead"
        '
        'lblCustomerAccHead
        '
        Me.lblCustomerAccHead.Location = New System.Drawing.Point(9, 68)
        Me.lblCustomerAccHead.Name = "lblCustomerAccHead"
        Me.lblCustomerAccHead.Size = New System.Drawing.Size(173, 15)
        Me.lblCustomerAccHead.TabIndex = 18
        Me.lblCustomerAccHead.Text = "Customer Sub Sub Account Head in GL"
        '
        'chkCreateCusSupinGLtoo
        '
        Me.chkCreateCusSupinGLtoo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCreateCusSupinGLtoo.Location = New System.Drawing.Point(9, 39)
        Me.chkCreateCusSupinGLtoo.Name = "chkCreateCusSupinGLtoo"
        Me.chkCreateCusSupinGLtoo.Size = New System.Drawing.Size(189, 24)
        Me.chkCreateCusSupinGLtoo.TabIndex = 8
        Me.chkCreateCusSupinGLtoo.Tag = "IsAutoCreateCusSuppinGL"
        Me.chkCreateCusSupinGLtoo.Text = "Create Customers/Suppliers in GL"
        Me.chkCreateCusSupinGLtoo.UseVisualStyleBackColor = True
        '
        'grpTaxes
        '
        Me.grpTaxes.Controls.Add(Me.Label8)
        Me.grpTaxes.Controls.Add(Me.Label9)
        Me.grpTaxes.Controls.Add(Me.Label10)
        Me.grpTaxes.Controls.Add(Me.Label11)
        Me.grpTaxes.Controls.Add(Me.chkCustomerReceipt)
        Me.grpTaxes.Controls.Add(Me.txtITaxCustomer)
        Me.grpTaxes.Controls.Add(Me.txtITaxVendor)
        Me.grpTaxes.Controls.Add(Me.txtSTaxCustomer)
        Me.grpTaxes.Controls.Add(Me.txtSTaxVendor)
        Me.grpTaxes.Controls.Add(Me.lblITaxCustomer)
        Me.grpTaxes.Controls.Add(Me.lblITaxVendor)
        Me.grpTaxes.Controls.Add(Me.lblSTaxCustomer)
        Me.grpTaxes.Controls.Add(Me.lblSTaxVendor)
        Me.grpTaxes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpTaxes.Location = New System.Drawing.Point(511, 3)
        Me.grpTaxes.Name = "grpTaxes"
        Me.grpTaxes.Size = New System.Drawing.Size(502, 203)
        Me.grpTaxes.TabIndex = 15
        Me.grpTaxes.TabStop = False
        Me.grpTaxes.Text = "Taxes"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(339, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 13)
        Me.Label8.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(339, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(0, 13)
        Me.Label9.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(339, 69)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 13)
        Me.Label10.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(339, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(0, 13)
        Me.Label11.TabIndex = 26
        '
        'chkCustomerReceipt
        '
        Me.chkCustomerReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomerReceipt.Location = New System.Drawing.Point(6, 145)
        Me.chkCustomerReceipt.Name = "chkCustomerReceipt"
        Me.chkCustomerReceipt.Size = New System.Drawing.Size(214, 24)
        Me.chkCustomerReceipt.TabIndex = 7
        Me.chkCustomerReceipt.Tag = "allowed_customer_receipt"
        Me.chkCustomerReceipt.Text = "Customer Receipt in Zenbevel"
        Me.chkCustomerReceipt.UseVisualStyleBackColor = True
        '
        'txtITaxCustomer
        '
        Me.txtITaxCustomer.AccountNameLabel = Me.Label8
        Me.txtITaxCustomer.GLAccountID = 0
        Me.txtITaxCustomer.Location = New System.Drawing.Point(204, 119)
        Me.txtITaxCustomer.Name = "txtITaxCustomer"
        Me.txtITaxCustomer.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtITaxCustomer.Size = New System.Drawing.Size(129, 20)
        Me.txtITaxCustomer.TabIndex = 6
        Me.txtITaxCustomer.Tag = "gl_acc_income_tax_deducted"
        '
        'txtITaxVendor
        '
        Me.txtITaxVendor.AccountNameLabel = Me.Label9
        Me.txtITaxVendor.GLAccountID = 0
        Me.txtITaxVendor.Location = New System.Drawing.Point(204, 94)
        Me.txtITaxVendor.Name = "txtITaxVendor"
        Me.txtITaxVendor.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtITaxVendor.Size = New System.Drawing.Size(129, 20)
        Me.txtITaxVendor.TabIndex = 5
        Me.txtITaxVendor.Tag = "gl_acc_income_tax_payable"
        '
        'txtSTaxCustomer
        '
        Me.txtSTaxCustomer.AccountNameLabel = Me.Label10
        Me.txtSTaxCustomer.GLAccountID = 0
        Me.txtSTaxCustomer.Location = New System.Drawing.Point(204, 68)
        Me.txtSTaxCustomer.Name = "txtSTaxCustomer"
        Me.txtSTaxCustomer.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtSTaxCustomer.Size = New System.Drawing.Size(129, 20)
        Me.txtSTaxCustomer.TabIndex = 4
        Me.txtSTaxCustomer.Tag = "gl_acc_sales_tax_payable"
        '
        'txtSTaxVendor
        '
        Me.txtSTaxVendor.AccountNameLabel = Me.Label11
        Me.txtSTaxVendor.GLAccountID = 0
        Me.txtSTaxVendor.Location = New System.Drawing.Point(204, 42)
        Me.txtSTaxVendor.Name = "txtSTaxVendor"
        Me.txtSTaxVendor.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtSTaxVendor.Size = New System.Drawing.Size(129, 20)
        Me.txtSTaxVendor.TabIndex = 3
        Me.txtSTaxVendor.Tag = "gl_acc_sales_tax_deducted"
        '
        'lblITaxCustomer
        '
        Me.lblITaxCustomer.Location = New System.Drawing.Point(6, 119)
        Me.lblITaxCustomer.Name = "lblITaxCustomer"
        Me.lblITaxCustomer.Size = New System.Drawing.Size(192, 15)
        Me.lblITaxCustomer.TabIndex = 11
        Me.lblITaxCustomer.Text = "I.Tax Deduction by Customer"
        '
        'lblITaxVendor
        '
        Me.lblITaxVendor.Location = New System.Drawing.Point(6, 94)
        Me.lblITaxVendor.Name = "lblITaxVendor"
        Me.lblITaxVendor.Size = New System.Drawing.Size(192, 15)
        Me.lblITaxVendor.TabIndex = 9
        Me.lblITaxVendor.Text = "I.Tax Deduction of Vendor"
        '
        'lblSTaxCustomer
        '
        Me.lblSTaxCustomer.Location = New System.Drawing.Point(6, 68)
        Me.lblSTaxCustomer.Name = "lblSTaxCustomer"
        Me.lblSTaxCustomer.Size = New System.Drawing.Size(192, 15)
        Me.lblSTaxCustomer.TabIndex = 7
        Me.lblSTaxCustomer.Text = "S.Tax Deduction by Customer"
        '
        'lblSTaxVendor
        '
        Me.lblSTaxVendor.Location = New System.Drawing.Point(6, 42)
        Me.lblSTaxVendor.Name = "lblSTaxVendor"
        Me.lblSTaxVendor.Size = New System.Drawing.Size(192, 15)
        Me.lblSTaxVendor.TabIndex = 5
        Me.lblSTaxVendor.Text = "S.Tax Deduction on Vendor"
        '
        'grpExpense
        '
        Me.grpExpense.Controls.Add(Me.Label5)
        Me.grpExpense.Controls.Add(Me.Label6)
        Me.grpExpense.Controls.Add(Me.Label7)
        Me.grpExpense.Controls.Add(Me.txtOtherExp)
        Me.grpExpense.Controls.Add(Me.txtFreightExp)
        Me.grpExpense.Controls.Add(Me.txtLoadingExp)
        Me.grpExpense.Controls.Add(Me.lblOtherExp)
        Me.grpExpense.Controls.Add(Me.lblFreightExp)
        Me.grpExpense.Controls.Add(Me.lblLoadingExp)
        Me.grpExpense.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpExpense.Location = New System.Drawing.Point(511, 212)
        Me.grpExpense.Name = "grpExpense"
        Me.grpExpense.Size = New System.Drawing.Size(502, 317)
        Me.grpExpense.TabIndex = 17
        Me.grpExpense.TabStop = False
        Me.grpExpense.Text = "Expenses"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(339, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(339, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(339, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 22
        '
        'txtOtherExp
        '
        Me.txtOtherExp.AccountNameLabel = Me.Label5
        Me.txtOtherExp.GLAccountID = 0
        Me.txtOtherExp.Location = New System.Drawing.Point(204, 94)
        Me.txtOtherExp.Name = "txtOtherExp"
        Me.txtOtherExp.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtOtherExp.Size = New System.Drawing.Size(129, 20)
        Me.txtOtherExp.TabIndex = 12
        Me.txtOtherExp.Tag = "gl_acc_other_expense"
        '
        'txtFreightExp
        '
        Me.txtFreightExp.AccountNameLabel = Me.Label6
        Me.txtFreightExp.GLAccountID = 0
        Me.txtFreightExp.Location = New System.Drawing.Point(204, 68)
        Me.txtFreightExp.Name = "txtFreightExp"
        Me.txtFreightExp.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtFreightExp.Size = New System.Drawing.Size(129, 20)
        Me.txtFreightExp.TabIndex = 11
        Me.txtFreightExp.Tag = "gl_acc_freight_expense"
        '
        'txtLoadingExp
        '
        Me.txtLoadingExp.AccountNameLabel = Me.Label7
        Me.txtLoadingExp.GLAccountID = 0
        Me.txtLoadingExp.Location = New System.Drawing.Point(204, 42)
        Me.txtLoadingExp.Name = "txtLoadingExp"
        Me.txtLoadingExp.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtLoadingExp.Size = New System.Drawing.Size(129, 20)
        Me.txtLoadingExp.TabIndex = 10
        Me.txtLoadingExp.Tag = "gl_acc_loading_expense"
        '
        'lblOtherExp
        '
        Me.lblOtherExp.Location = New System.Drawing.Point(6, 94)
        Me.lblOtherExp.Name = "lblOtherExp"
        Me.lblOtherExp.Size = New System.Drawing.Size(192, 15)
        Me.lblOtherExp.TabIndex = 9
        Me.lblOtherExp.Text = "Other Expense"
        '
        'lblFreightExp
        '
        Me.lblFreightExp.Location = New System.Drawing.Point(6, 68)
        Me.lblFreightExp.Name = "lblFreightExp"
        Me.lblFreightExp.Size = New System.Drawing.Size(192, 15)
        Me.lblFreightExp.TabIndex = 7
        Me.lblFreightExp.Text = "Freight Expense"
        '
        'lblLoadingExp
        '
        Me.lblLoadingExp.Location = New System.Drawing.Point(6, 42)
        Me.lblLoadingExp.Name = "lblLoadingExp"
        Me.lblLoadingExp.Size = New System.Drawing.Size(192, 15)
        Me.lblLoadingExp.TabIndex = 5
        Me.lblLoadingExp.Text = "Loading Expense"
        '
        'grpSystem
        '
        Me.grpSystem.Controls.Add(Me.lblCompany)
        Me.grpSystem.Controls.Add(Me.lblGLIntegrationDate)
        Me.grpSystem.Controls.Add(Me.ddlCompany)
        Me.grpSystem.Controls.Add(Me.dtpGLIntegration)
        Me.grpSystem.Controls.Add(Me.chkGLIntegration)
        Me.grpSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSystem.Location = New System.Drawing.Point(3, 3)
        Me.grpSystem.Name = "grpSystem"
        Me.grpSystem.Size = New System.Drawing.Size(508, 203)
        Me.grpSystem.TabIndex = 16
        Me.grpSystem.TabStop = False
        Me.grpSystem.Text = "System"
        '
        'lblCompany
        '
        Me.lblCompany.Location = New System.Drawing.Point(6, 97)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(100, 15)
        Me.lblCompany.TabIndex = 19
        Me.lblCompany.Text = "Company"
        '
        'lblGLIntegrationDate
        '
        Me.lblGLIntegrationDate.Location = New System.Drawing.Point(6, 69)
        Me.lblGLIntegrationDate.Name = "lblGLIntegrationDate"
        Me.lblGLIntegrationDate.Size = New System.Drawing.Size(100, 15)
        Me.lblGLIntegrationDate.TabIndex = 18
        Me.lblGLIntegrationDate.Text = "GL Integration Date"
        '
        'ddlCompany
        '
        Me.ddlCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCompany.FormattingEnabled = True
        Me.ddlCompany.Location = New System.Drawing.Point(183, 94)
        Me.ddlCompany.Name = "ddlCompany"
        Me.ddlCompany.Size = New System.Drawing.Size(212, 21)
        Me.ddlCompany.TabIndex = 2
        Me.ddlCompany.Tag = "gl_location_code"
        '
        'dtpGLIntegration
        '
        Me.dtpGLIntegration.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpGLIntegration.Location = New System.Drawing.Point(183, 68)
        Me.dtpGLIntegration.Name = "dtpGLIntegration"
        Me.dtpGLIntegration.Size = New System.Drawing.Size(94, 20)
        Me.dtpGLIntegration.TabIndex = 1
        Me.dtpGLIntegration.Tag = "integeration_date"
        '
        'chkGLIntegration
        '
        Me.chkGLIntegration.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGLIntegration.Enabled = False
        Me.chkGLIntegration.Location = New System.Drawing.Point(6, 42)
        Me.chkGLIntegration.Name = "chkGLIntegration"
        Me.chkGLIntegration.Size = New System.Drawing.Size(191, 24)
        Me.chkGLIntegration.TabIndex = 0
        Me.chkGLIntegration.Tag = "integrated_with_gl"
        Me.chkGLIntegration.Text = "Intregrated with GL"
        Me.chkGLIntegration.UseVisualStyleBackColor = True
        '
        'grpLineItem
        '
        Me.grpLineItem.Controls.Add(Me.lblSaleValueAccount)
        Me.grpLineItem.Controls.Add(Me.txtStockValueAcc)
        Me.grpLineItem.Controls.Add(Me.lblStockValAcc)
        Me.grpLineItem.Controls.Add(Me.chkLineItemWise)
        Me.grpLineItem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpLineItem.Location = New System.Drawing.Point(3, 212)
        Me.grpLineItem.Name = "grpLineItem"
        Me.grpLineItem.Size = New System.Drawing.Size(506, 152)
        Me.grpLineItem.TabIndex = 18
        Me.grpLineItem.TabStop = False
        Me.grpLineItem.Text = "Line Item"
        '
        'lblSaleValueAccount
        '
        Me.lblSaleValueAccount.AutoSize = True
        Me.lblSaleValueAccount.Location = New System.Drawing.Point(318, 69)
        Me.lblSaleValueAccount.Name = "lblSaleValueAccount"
        Me.lblSaleValueAccount.Size = New System.Drawing.Size(0, 13)
        Me.lblSaleValueAccount.TabIndex = 19
        '
        'txtStockValueAcc
        '
        Me.txtStockValueAcc.AccountNameLabel = Me.lblSaleValueAccount
        Me.txtStockValueAcc.GLAccountID = 0
        Me.txtStockValueAcc.Location = New System.Drawing.Point(183, 66)
        Me.txtStockValueAcc.Name = "txtStockValueAcc"
        Me.txtStockValueAcc.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtStockValueAcc.Size = New System.Drawing.Size(129, 20)
        Me.txtStockValueAcc.TabIndex = 9
        Me.txtStockValueAcc.Tag = "gl_acc_stock_value_account"
        '
        'lblStockValAcc
        '
        Me.lblStockValAcc.Location = New System.Drawing.Point(9, 66)
        Me.lblStockValAcc.Name = "lblStockValAcc"
        Me.lblStockValAcc.Size = New System.Drawing.Size(123, 15)
        Me.lblStockValAcc.TabIndex = 18
        Me.lblStockValAcc.Text = "Stock Value Account"
        '
        'chkLineItemWise
        '
        Me.chkLineItemWise.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLineItemWise.Location = New System.Drawing.Point(9, 39)
        Me.chkLineItemWise.Name = "chkLineItemWise"
        Me.chkLineItemWise.Size = New System.Drawing.Size(189, 24)
        Me.chkLineItemWise.TabIndex = 8
        Me.chkLineItemWise.Tag = "line_item_wise_integrated"
        Me.chkLineItemWise.Text = "Line Item wise Intregrated"
        Me.chkLineItemWise.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 548)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 7
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 14
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 5
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 6
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 12
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 11
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 8
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 9
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(711, 73)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(159, 21)
        Me.ComboBox5.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(548, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(143, 21)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Decimal Point in Qty"
        '
        'CheckBox13
        '
        Me.CheckBox13.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox13.Location = New System.Drawing.Point(548, 127)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(178, 24)
        Me.CheckBox13.TabIndex = 15
        Me.CheckBox13.Text = "Display Other Code"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox14.Location = New System.Drawing.Point(548, 100)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(178, 24)
        Me.CheckBox14.TabIndex = 14
        Me.CheckBox14.Text = "Enable Price Includes VAT"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox15.Location = New System.Drawing.Point(548, 47)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(178, 24)
        Me.CheckBox15.TabIndex = 13
        Me.CheckBox15.Text = "Enable Decimal Point in Value"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox17.Location = New System.Drawing.Point(548, 20)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(178, 24)
        Me.CheckBox17.TabIndex = 12
        Me.CheckBox17.Text = "Display Product Name"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(179, 103)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(139, 21)
        Me.ComboBox6.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 105)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(143, 21)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Product Code Data  Type"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(16, 80)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 15)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Product No. Length"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(179, 77)
        Me.TextBox9.MaxLength = 5
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(139, 20)
        Me.TextBox9.TabIndex = 8
        '
        'CheckBox18
        '
        Me.CheckBox18.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox18.Location = New System.Drawing.Point(16, 47)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(178, 24)
        Me.CheckBox18.TabIndex = 1
        Me.CheckBox18.Text = "Variable Length"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox19.Location = New System.Drawing.Point(16, 20)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(178, 24)
        Me.CheckBox19.TabIndex = 0
        Me.CheckBox19.Text = "Product Code Only"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'dlgSignature
        '
        Me.dlgSignature.FileName = "OpenFileDialog1"
        '
        'BtnHelpText
        '
        Me.BtnHelpText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHelpText.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnHelpText.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnHelpText.ImageKey = "Help.ico"
        Me.BtnHelpText.ImageList = Me.ImageList1
        Me.BtnHelpText.Location = New System.Drawing.Point(1003, 1)
        Me.BtnHelpText.Name = "BtnHelpText"
        Me.BtnHelpText.Size = New System.Drawing.Size(20, 20)
        Me.BtnHelpText.TabIndex = 49
        Me.BtnHelpText.TabStop = False
        Me.BtnHelpText.Tag = "HideText"
        Me.BtnHelpText.UseVisualStyleBackColor = True
        '
        'chkPackQty
        '
        Me.chkPackQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPackQty.Location = New System.Drawing.Point(523, 295)
        Me.chkPackQty.Name = "chkPackQty"
        Me.chkPackQty.Size = New System.Drawing.Size(159, 24)
        Me.chkPackQty.TabIndex = 56
        Me.chkPackQty.Tag = "Show_Pack_In_Reports"
        Me.chkPackQty.Text = "Show Pack Quantity"
        Me.chkPackQty.UseVisualStyleBackColor = True
        '
        'frmSystemConfiguration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.BtnHelpText)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSysConfig)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Name = "frmSystemConfiguration"
        Me.Text = "System Configuration"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabSysConfig.ResumeLayout(False)
        Me.TabPgCompany.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.TabPgProduct.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPgPrdBarCode.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgSalePur.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPgInvoice.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.grpInvoiceFooter.ResumeLayout(False)
        Me.grpInvoiceFooter.PerformLayout()
        Me.TabPgCustomerClub.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.picSignature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgExtDevice.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.grpCashDrawer.ResumeLayout(False)
        Me.grpDisplayUnit.ResumeLayout(False)
        Me.TabPgGL.ResumeLayout(False)
        Me.grpGLMapping.ResumeLayout(False)
        Me.grpGLMapping.PerformLayout()
        Me.grpTaxes.ResumeLayout(False)
        Me.grpTaxes.PerformLayout()
        Me.grpExpense.ResumeLayout(False)
        Me.grpExpense.PerformLayout()
        Me.grpSystem.ResumeLayout(False)
        Me.grpLineItem.ResumeLayout(False)
        Me.grpLineItem.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
