Partial Class frmDefProduct
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefProduct))
        Dim grdSizes_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdBarcodeCombinitions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdCombinations_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdBarcodeSizes_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdProductCombinations_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdProductSizes_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.TabProduct = New System.Windows.Forms.TabControl
        Me.TabPgProduct = New System.Windows.Forms.TabPage
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnAddProdVar2 = New System.Windows.Forms.Button
        Me.btnAddProdVar1 = New System.Windows.Forms.Button
        Me.btnAddProdGroup = New System.Windows.Forms.Button
        Me.btnAddSubCategory = New System.Windows.Forms.Button
        Me.btnAddCategory = New System.Windows.Forms.Button
        Me.lblProductVariable2 = New System.Windows.Forms.Label
        Me.ddlProductVariable2 = New System.Windows.Forms.ComboBox
        Me.lblProductVariable1 = New System.Windows.Forms.Label
        Me.ddlProductVariable1 = New System.Windows.Forms.ComboBox
        Me.lblProductGroup = New System.Windows.Forms.Label
        Me.ddlProductGroup = New System.Windows.Forms.ComboBox
        Me.lblSubCategory = New System.Windows.Forms.Label
        Me.ddlSubCategory = New System.Windows.Forms.ComboBox
        Me.lblCategory = New System.Windows.Forms.Label
        Me.ddlCategory = New System.Windows.Forms.ComboBox
        Me.grpInvoiceOptions = New System.Windows.Forms.GroupBox
        Me.btnAddProdVar3 = New System.Windows.Forms.Button
        Me.btnAddProdVar5 = New System.Windows.Forms.Button
        Me.btnAddProdVar4 = New System.Windows.Forms.Button
        Me.btnAddCalSeason = New System.Windows.Forms.Button
        Me.lblProductVariable3 = New System.Windows.Forms.Label
        Me.ddlProductVariable3 = New System.Windows.Forms.ComboBox
        Me.lblProductVariable5 = New System.Windows.Forms.Label
        Me.ddlProductVariable5 = New System.Windows.Forms.ComboBox
        Me.lblProductVariable4 = New System.Windows.Forms.Label
        Me.ddlProductVariable4 = New System.Windows.Forms.ComboBox
        Me.lblCalendarSeason = New System.Windows.Forms.Label
        Me.ddlCalSeason = New System.Windows.Forms.ComboBox
        Me.grpSupplier = New System.Windows.Forms.GroupBox
        Me.UiCtrlAddSupplier1 = New Zenbevel.uiCtrlAddSupplier
        Me.ddlSupplier = New System.Windows.Forms.ComboBox
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblManufacturer = New System.Windows.Forms.Label
        Me.ddlManufacturer = New System.Windows.Forms.ComboBox
        Me.lblPurchaseType = New System.Windows.Forms.Label
        Me.ddlPurchaseType = New System.Windows.Forms.ComboBox
        Me.lblAcquireType = New System.Windows.Forms.Label
        Me.ddlAcquireType = New System.Windows.Forms.ComboBox
        Me.grpOwnership = New System.Windows.Forms.GroupBox
        Me.optDesigned = New System.Windows.Forms.RadioButton
        Me.optBasic = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtPurConFactor = New System.Windows.Forms.TextBox
        Me.lblPOConversionFactor = New System.Windows.Forms.Label
        Me.lblPOConversionUnit = New System.Windows.Forms.Label
        Me.ddlPurConUnit = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtSalesTax = New System.Windows.Forms.TextBox
        Me.lblSaleTaxRate = New System.Windows.Forms.Label
        Me.optSTatPurchasePrice = New System.Windows.Forms.RadioButton
        Me.optSTatRetailPrice = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtVAT = New System.Windows.Forms.TextBox
        Me.lblVAT = New System.Windows.Forms.Label
        Me.optVATValue = New System.Windows.Forms.RadioButton
        Me.optVATPercentage = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtAvgCost = New System.Windows.Forms.TextBox
        Me.lblAverageCost = New System.Windows.Forms.Label
        Me.optPercentageCost = New System.Windows.Forms.RadioButton
        Me.optFixedCost = New System.Windows.Forms.RadioButton
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.txtNoPieces = New System.Windows.Forms.TextBox
        Me.lblNoPieces = New System.Windows.Forms.Label
        Me.lblPriceDate = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.lblOpeningQty = New System.Windows.Forms.Label
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.lblPrice = New System.Windows.Forms.Label
        Me.dtOpeningDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.chkNoBarcodePrint = New System.Windows.Forms.CheckBox
        Me.chkUserPrice = New System.Windows.Forms.CheckBox
        Me.chkSetDefaultSizeColor = New System.Windows.Forms.CheckBox
        Me.grpMisc = New System.Windows.Forms.GroupBox
        Me.lblProductIndex = New System.Windows.Forms.Label
        Me.lblTechnicalDetail = New System.Windows.Forms.Label
        Me.lblProductCreationDate = New System.Windows.Forms.Label
        Me.dtCreationDate = New System.Windows.Forms.DateTimePicker
        Me.chkActiveProduct = New System.Windows.Forms.CheckBox
        Me.txtTechDetails = New System.Windows.Forms.TextBox
        Me.grpSizeColor = New System.Windows.Forms.GroupBox
        Me.pnlProductCodeOnly = New System.Windows.Forms.Panel
        Me.grpBoxInvLevel = New System.Windows.Forms.GroupBox
        Me.txtMaximum = New System.Windows.Forms.TextBox
        Me.lblMax = New System.Windows.Forms.Label
        Me.txtOptimal = New System.Windows.Forms.TextBox
        Me.lblOpt = New System.Windows.Forms.Label
        Me.txtMinimum = New System.Windows.Forms.TextBox
        Me.lblMin = New System.Windows.Forms.Label
        Me.lblCombinationsCount = New System.Windows.Forms.Label
        Me.lblSizesCount = New System.Windows.Forms.Label
        Me.btnAddCombination = New System.Windows.Forms.Button
        Me.btnAddSize = New System.Windows.Forms.Button
        Me.grdCombinations = New Janus.Windows.GridEX.GridEX
        Me.btnAllSizes = New System.Windows.Forms.Button
        Me.btnInvertSizes = New System.Windows.Forms.Button
        Me.grdSizes = New Janus.Windows.GridEX.GridEX
        Me.btntAllCombinations = New System.Windows.Forms.Button
        Me.btnInvertCombinations = New System.Windows.Forms.Button
        Me.lblColorList = New System.Windows.Forms.Label
        Me.lblSizeList = New System.Windows.Forms.Label
        Me.grpShopDefinition = New System.Windows.Forms.GroupBox
        Me.btnDeletePict = New System.Windows.Forms.LinkLabel
        Me.btnAddTemplate = New System.Windows.Forms.Button
        Me.btnAddLineItem = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnSetDefaultValue = New System.Windows.Forms.Button
        Me.btnResetDefaultValues = New System.Windows.Forms.Button
        Me.btnProductPicture = New System.Windows.Forms.Button
        Me.pbProductImage = New System.Windows.Forms.PictureBox
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode
        Me.ddlLineItem = New System.Windows.Forms.ComboBox
        Me.lblLineItem = New System.Windows.Forms.Label
        Me.txtVendorCode = New System.Windows.Forms.TextBox
        Me.lblVendorCode = New System.Windows.Forms.Label
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblProductName = New System.Windows.Forms.Label
        Me.TabPgProductPrice = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar
        Me.grdProductPrice = New Janus.Windows.GridEX.GridEX
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.lblProductCombinationsCount = New System.Windows.Forms.Label
        Me.lblProductSizesCount = New System.Windows.Forms.Label
        Me.lblProductCombinbations = New System.Windows.Forms.Label
        Me.btnAllProductCombinatons = New System.Windows.Forms.Button
        Me.btnInvertProductCombinations = New System.Windows.Forms.Button
        Me.grdProductCombinations = New Janus.Windows.GridEX.GridEX
        Me.lblProductSizes = New System.Windows.Forms.Label
        Me.btnAllProductSizes = New System.Windows.Forms.Button
        Me.btnInvertProductSizes = New System.Windows.Forms.Button
        Me.grdProductSizes = New Janus.Windows.GridEX.GridEX
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.chkShowHistory = New System.Windows.Forms.CheckBox
        Me.btnViewPriceList = New System.Windows.Forms.Button
        Me.lblNewPriceDate = New System.Windows.Forms.Label
        Me.txtProductPrice = New System.Windows.Forms.TextBox
        Me.lblNewPrice = New System.Windows.Forms.Label
        Me.dtPriceStartDate = New System.Windows.Forms.DateTimePicker
        Me.lblProductInfo1 = New System.Windows.Forms.Label
        Me.pnlPriceSizeColor = New System.Windows.Forms.Panel
        Me.TabPgBarcodeLabels = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.lblBarcodeCombinitions = New System.Windows.Forms.Label
        Me.grpBarcodePrintOptions = New System.Windows.Forms.GroupBox
        Me.btnGenerateBarcode = New System.Windows.Forms.Button
        Me.chkBarcodePrintPreview = New System.Windows.Forms.CheckBox
        Me.txtNoOfCopies = New System.Windows.Forms.TextBox
        Me.lblBarcodeNoOfCopies = New System.Windows.Forms.Label
        Me.grdBarcodeCombinitions = New Janus.Windows.GridEX.GridEX
        Me.lblBarcodeSizes = New System.Windows.Forms.Label
        Me.grdBarcodeSizes = New Janus.Windows.GridEX.GridEX
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.optBarcodeLableRange = New System.Windows.Forms.RadioButton
        Me.pbBarcodeImage = New System.Windows.Forms.PictureBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.txtNoOfLabels = New System.Windows.Forms.TextBox
        Me.optBarcodeLabelQty = New System.Windows.Forms.RadioButton
        Me.lblBarcodeLableQty = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.lblTotalRows = New System.Windows.Forms.Label
        Me.txtRowTo = New System.Windows.Forms.TextBox
        Me.lblRowTo = New System.Windows.Forms.Label
        Me.txtRowFrom = New System.Windows.Forms.TextBox
        Me.lblRowFrom = New System.Windows.Forms.Label
        Me.lblProductInfo2 = New System.Windows.Forms.Label
        Me.pnlBarcodeSizeColor = New System.Windows.Forms.Panel
        Me.TabPgAssembly = New System.Windows.Forms.TabPage
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar
        Me.grdAssembly = New Janus.Windows.GridEX.GridEX
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAssemblyProduct = New Zenbevel.uiCtrlProductCode
        Me.lblProductInfoAssembly = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.btnAddAssemblyInGrid = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAssemblyQty = New System.Windows.Forms.TextBox
        Me.tabpgOpeningStock = New System.Windows.Forms.TabPage
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.gridbarOpeningStock = New Zenbevel.uiCtrlGridBar
        Me.grdOpeningStock = New Janus.Windows.GridEX.GridEX
        Me.pnlOpeningShop = New System.Windows.Forms.Panel
        Me.cmbOpeningShop = New System.Windows.Forms.ComboBox
        Me.lblOpeningShop = New System.Windows.Forms.Label
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.lblProductInfoOpeningStock = New System.Windows.Forms.Label
        Me.TabPgAllProducts = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GrdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.lblProductInfo3 = New System.Windows.Forms.Label
        Me.btnHelpForKeys = New System.Windows.Forms.Button
        Me.chkSetDefault = New System.Windows.Forms.CheckBox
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
        Me.browseImage = New System.Windows.Forms.OpenFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.UiCtrlProductCode3 = New Zenbevel.uiCtrlProductCode
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlProductCode2 = New Zenbevel.uiCtrlProductCode
        Me.UiCtrlGridBar4 = New Zenbevel.uiCtrlGridBar
        Me.TabProduct.SuspendLayout()
        Me.TabPgProduct.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpInvoiceOptions.SuspendLayout()
        Me.grpSupplier.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpOwnership.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.grpMisc.SuspendLayout()
        Me.grpSizeColor.SuspendLayout()
        Me.pnlProductCodeOnly.SuspendLayout()
        Me.grpBoxInvLevel.SuspendLayout()
        CType(Me.grdCombinations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSizes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShopDefinition.SuspendLayout()
        CType(Me.pbProductImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgProductPrice.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.grdProductPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdProductCombinations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProductSizes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.TabPgBarcodeLabels.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.grpBarcodePrintOptions.SuspendLayout()
        CType(Me.grdBarcodeCombinitions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdBarcodeSizes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.pbBarcodeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.TabPgAssembly.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        CType(Me.grdAssembly, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox17.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabpgOpeningStock.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        CType(Me.grdOpeningStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOpeningShop.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.TabPgAllProducts.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.GrdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabProduct
        '
        Me.TabProduct.Controls.Add(Me.TabPgProduct)
        Me.TabProduct.Controls.Add(Me.TabPgProductPrice)
        Me.TabProduct.Controls.Add(Me.TabPgBarcodeLabels)
        Me.TabProduct.Controls.Add(Me.TabPgAssembly)
        Me.TabProduct.Controls.Add(Me.tabpgOpeningStock)
        Me.TabProduct.Controls.Add(Me.TabPgAllProducts)
        Me.TabProduct.Location = New System.Drawing.Point(-1, 2)
        Me.TabProduct.Margin = New System.Windows.Forms.Padding(0)
        Me.TabProduct.Name = "TabProduct"
        Me.TabProduct.Padding = New System.Drawing.Point(0, 0)
        Me.TabProduct.SelectedIndex = 0
        Me.TabProduct.Size = New System.Drawing.Size(1028, 553)
        Me.TabProduct.TabIndex = 0
        '
        'TabPgProduct
        '
        Me.TabPgProduct.Controls.Add(Me.FlowLayoutPanel1)
        Me.TabPgProduct.Controls.Add(Me.GroupBox14)
        Me.TabPgProduct.Controls.Add(Me.grpMisc)
        Me.TabPgProduct.Controls.Add(Me.grpSizeColor)
        Me.TabPgProduct.Controls.Add(Me.grpShopDefinition)
        Me.TabPgProduct.Location = New System.Drawing.Point(4, 22)
        Me.TabPgProduct.Name = "TabPgProduct"
        Me.TabPgProduct.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgProduct.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgProduct.TabIndex = 0
        Me.TabPgProduct.Text = "Product Definition"
        Me.TabPgProduct.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpInvoiceOptions)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpSupplier)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpOwnership)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox3)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox5)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox6)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox13)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(7, 126)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(565, 399)
        Me.FlowLayoutPanel1.TabIndex = 15
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAddProdVar2)
        Me.GroupBox1.Controls.Add(Me.btnAddProdVar1)
        Me.GroupBox1.Controls.Add(Me.btnAddProdGroup)
        Me.GroupBox1.Controls.Add(Me.btnAddSubCategory)
        Me.GroupBox1.Controls.Add(Me.btnAddCategory)
        Me.GroupBox1.Controls.Add(Me.lblProductVariable2)
        Me.GroupBox1.Controls.Add(Me.ddlProductVariable2)
        Me.GroupBox1.Controls.Add(Me.lblProductVariable1)
        Me.GroupBox1.Controls.Add(Me.ddlProductVariable1)
        Me.GroupBox1.Controls.Add(Me.lblProductGroup)
        Me.GroupBox1.Controls.Add(Me.ddlProductGroup)
        Me.GroupBox1.Controls.Add(Me.lblSubCategory)
        Me.GroupBox1.Controls.Add(Me.ddlSubCategory)
        Me.GroupBox1.Controls.Add(Me.lblCategory)
        Me.GroupBox1.Controls.Add(Me.ddlCategory)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(276, 133)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Line Item Based"
        '
        'btnAddProdVar2
        '
        Me.btnAddProdVar2.BackgroundImage = CType(resources.GetObject("btnAddProdVar2.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdVar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProdVar2.ImageKey = "Help.ico"
        Me.btnAddProdVar2.Location = New System.Drawing.Point(252, 107)
        Me.btnAddProdVar2.Name = "btnAddProdVar2"
        Me.btnAddProdVar2.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProdVar2.TabIndex = 14
        Me.btnAddProdVar2.TabStop = False
        Me.btnAddProdVar2.Tag = "HideText"
        Me.btnAddProdVar2.Text = " F"
        Me.btnAddProdVar2.UseVisualStyleBackColor = True
        '
        'btnAddProdVar1
        '
        Me.btnAddProdVar1.BackgroundImage = CType(resources.GetObject("btnAddProdVar1.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdVar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProdVar1.ImageKey = "Help.ico"
        Me.btnAddProdVar1.Location = New System.Drawing.Point(252, 83)
        Me.btnAddProdVar1.Name = "btnAddProdVar1"
        Me.btnAddProdVar1.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProdVar1.TabIndex = 11
        Me.btnAddProdVar1.TabStop = False
        Me.btnAddProdVar1.Tag = "HideText"
        Me.btnAddProdVar1.Text = " F"
        Me.btnAddProdVar1.UseVisualStyleBackColor = True
        '
        'btnAddProdGroup
        '
        Me.btnAddProdGroup.BackgroundImage = CType(resources.GetObject("btnAddProdGroup.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProdGroup.ImageKey = "Help.ico"
        Me.btnAddProdGroup.Location = New System.Drawing.Point(252, 60)
        Me.btnAddProdGroup.Name = "btnAddProdGroup"
        Me.btnAddProdGroup.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProdGroup.TabIndex = 8
        Me.btnAddProdGroup.TabStop = False
        Me.btnAddProdGroup.Tag = "HideText"
        Me.btnAddProdGroup.Text = " F"
        Me.btnAddProdGroup.UseVisualStyleBackColor = True
        '
        'btnAddSubCategory
        '
        Me.btnAddSubCategory.BackgroundImage = CType(resources.GetObject("btnAddSubCategory.BackgroundImage"), System.Drawing.Image)
        Me.btnAddSubCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSubCategory.ImageKey = "Help.ico"
        Me.btnAddSubCategory.Location = New System.Drawing.Point(252, 37)
        Me.btnAddSubCategory.Name = "btnAddSubCategory"
        Me.btnAddSubCategory.Size = New System.Drawing.Size(20, 20)
        Me.btnAddSubCategory.TabIndex = 5
        Me.btnAddSubCategory.TabStop = False
        Me.btnAddSubCategory.Tag = "HideText"
        Me.btnAddSubCategory.Text = " F"
        Me.btnAddSubCategory.UseVisualStyleBackColor = True
        '
        'btnAddCategory
        '
        Me.btnAddCategory.BackgroundImage = CType(resources.GetObject("btnAddCategory.BackgroundImage"), System.Drawing.Image)
        Me.btnAddCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCategory.ImageKey = "Help.ico"
        Me.btnAddCategory.Location = New System.Drawing.Point(252, 14)
        Me.btnAddCategory.Name = "btnAddCategory"
        Me.btnAddCategory.Size = New System.Drawing.Size(20, 20)
        Me.btnAddCategory.TabIndex = 2
        Me.btnAddCategory.TabStop = False
        Me.btnAddCategory.Tag = "HideText"
        Me.btnAddCategory.Text = " F"
        Me.btnAddCategory.UseVisualStyleBackColor = True
        '
        'lblProductVariable2
        '
        Me.lblProductVariable2.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable2.Location = New System.Drawing.Point(7, 110)
        Me.lblProductVariable2.Name = "lblProductVariable2"
        Me.lblProductVariable2.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable2.TabIndex = 12
        Me.lblProductVariable2.Text = "Product Variable 2"
        '
        'ddlProductVariable2
        '
        Me.ddlProductVariable2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlProductVariable2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlProductVariable2.FormattingEnabled = True
        Me.ddlProductVariable2.Location = New System.Drawing.Point(113, 107)
        Me.ddlProductVariable2.Name = "ddlProductVariable2"
        Me.ddlProductVariable2.Size = New System.Drawing.Size(139, 21)
        Me.ddlProductVariable2.TabIndex = 13
        '
        'lblProductVariable1
        '
        Me.lblProductVariable1.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable1.Location = New System.Drawing.Point(7, 86)
        Me.lblProductVariable1.Name = "lblProductVariable1"
        Me.lblProductVariable1.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable1.TabIndex = 9
        Me.lblProductVariable1.Text = "Product Variable 1"
        '
        'ddlProductVariable1
        '
        Me.ddlProductVariable1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlProductVariable1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlProductVariable1.FormattingEnabled = True
        Me.ddlProductVariable1.Location = New System.Drawing.Point(113, 83)
        Me.ddlProductVariable1.Name = "ddlProductVariable1"
        Me.ddlProductVariable1.Size = New System.Drawing.Size(139, 21)
        Me.ddlProductVariable1.TabIndex = 10
        '
        'lblProductGroup
        '
        Me.lblProductGroup.Location = New System.Drawing.Point(7, 63)
        Me.lblProductGroup.Name = "lblProductGroup"
        Me.lblProductGroup.Size = New System.Drawing.Size(100, 15)
        Me.lblProductGroup.TabIndex = 6
        Me.lblProductGroup.Text = "Product Group"
        '
        'ddlProductGroup
        '
        Me.ddlProductGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlProductGroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlProductGroup.FormattingEnabled = True
        Me.ddlProductGroup.Location = New System.Drawing.Point(113, 60)
        Me.ddlProductGroup.Name = "ddlProductGroup"
        Me.ddlProductGroup.Size = New System.Drawing.Size(139, 21)
        Me.ddlProductGroup.TabIndex = 7
        '
        'lblSubCategory
        '
        Me.lblSubCategory.Location = New System.Drawing.Point(7, 40)
        Me.lblSubCategory.Name = "lblSubCategory"
        Me.lblSubCategory.Size = New System.Drawing.Size(100, 15)
        Me.lblSubCategory.TabIndex = 3
        Me.lblSubCategory.Text = "Sub Category"
        '
        'ddlSubCategory
        '
        Me.ddlSubCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlSubCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlSubCategory.FormattingEnabled = True
        Me.ddlSubCategory.Location = New System.Drawing.Point(113, 37)
        Me.ddlSubCategory.Name = "ddlSubCategory"
        Me.ddlSubCategory.Size = New System.Drawing.Size(139, 21)
        Me.ddlSubCategory.TabIndex = 4
        '
        'lblCategory
        '
        Me.lblCategory.Location = New System.Drawing.Point(7, 17)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(100, 15)
        Me.lblCategory.TabIndex = 0
        Me.lblCategory.Text = "Category"
        '
        'ddlCategory
        '
        Me.ddlCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlCategory.FormattingEnabled = True
        Me.ddlCategory.Location = New System.Drawing.Point(113, 14)
        Me.ddlCategory.Name = "ddlCategory"
        Me.ddlCategory.Size = New System.Drawing.Size(139, 21)
        Me.ddlCategory.TabIndex = 1
        '
        'grpInvoiceOptions
        '
        Me.grpInvoiceOptions.BackColor = System.Drawing.SystemColors.Control
        Me.grpInvoiceOptions.Controls.Add(Me.btnAddProdVar3)
        Me.grpInvoiceOptions.Controls.Add(Me.btnAddProdVar5)
        Me.grpInvoiceOptions.Controls.Add(Me.btnAddProdVar4)
        Me.grpInvoiceOptions.Controls.Add(Me.btnAddCalSeason)
        Me.grpInvoiceOptions.Controls.Add(Me.lblProductVariable3)
        Me.grpInvoiceOptions.Controls.Add(Me.ddlProductVariable3)
        Me.grpInvoiceOptions.Controls.Add(Me.lblProductVariable5)
        Me.grpInvoiceOptions.Controls.Add(Me.ddlProductVariable5)
        Me.grpInvoiceOptions.Controls.Add(Me.lblProductVariable4)
        Me.grpInvoiceOptions.Controls.Add(Me.ddlProductVariable4)
        Me.grpInvoiceOptions.Controls.Add(Me.lblCalendarSeason)
        Me.grpInvoiceOptions.Controls.Add(Me.ddlCalSeason)
        Me.grpInvoiceOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoiceOptions.Location = New System.Drawing.Point(3, 142)
        Me.grpInvoiceOptions.Name = "grpInvoiceOptions"
        Me.grpInvoiceOptions.Size = New System.Drawing.Size(276, 118)
        Me.grpInvoiceOptions.TabIndex = 2
        Me.grpInvoiceOptions.TabStop = False
        Me.grpInvoiceOptions.Text = "Product Based"
        '
        'btnAddProdVar3
        '
        Me.btnAddProdVar3.BackgroundImage = CType(resources.GetObject("btnAddProdVar3.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdVar3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProdVar3.ImageKey = "Help.ico"
        Me.btnAddProdVar3.Location = New System.Drawing.Point(252, 92)
        Me.btnAddProdVar3.Name = "btnAddProdVar3"
        Me.btnAddProdVar3.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProdVar3.TabIndex = 11
        Me.btnAddProdVar3.TabStop = False
        Me.btnAddProdVar3.Tag = "HideText"
        Me.btnAddProdVar3.Text = " F"
        Me.btnAddProdVar3.UseVisualStyleBackColor = True
        '
        'btnAddProdVar5
        '
        Me.btnAddProdVar5.BackgroundImage = CType(resources.GetObject("btnAddProdVar5.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdVar5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProdVar5.ImageKey = "Help.ico"
        Me.btnAddProdVar5.Location = New System.Drawing.Point(252, 67)
        Me.btnAddProdVar5.Name = "btnAddProdVar5"
        Me.btnAddProdVar5.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProdVar5.TabIndex = 8
        Me.btnAddProdVar5.TabStop = False
        Me.btnAddProdVar5.Tag = "HideText"
        Me.btnAddProdVar5.Text = " F"
        Me.btnAddProdVar5.UseVisualStyleBackColor = True
        '
        'btnAddProdVar4
        '
        Me.btnAddProdVar4.BackgroundImage = CType(resources.GetObject("btnAddProdVar4.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdVar4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProdVar4.ImageKey = "Help.ico"
        Me.btnAddProdVar4.Location = New System.Drawing.Point(252, 42)
        Me.btnAddProdVar4.Name = "btnAddProdVar4"
        Me.btnAddProdVar4.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProdVar4.TabIndex = 5
        Me.btnAddProdVar4.TabStop = False
        Me.btnAddProdVar4.Tag = "HideText"
        Me.btnAddProdVar4.Text = " F"
        Me.btnAddProdVar4.UseVisualStyleBackColor = True
        '
        'btnAddCalSeason
        '
        Me.btnAddCalSeason.BackgroundImage = CType(resources.GetObject("btnAddCalSeason.BackgroundImage"), System.Drawing.Image)
        Me.btnAddCalSeason.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCalSeason.ImageKey = "Help.ico"
        Me.btnAddCalSeason.Location = New System.Drawing.Point(252, 17)
        Me.btnAddCalSeason.Name = "btnAddCalSeason"
        Me.btnAddCalSeason.Size = New System.Drawing.Size(20, 20)
        Me.btnAddCalSeason.TabIndex = 2
        Me.btnAddCalSeason.TabStop = False
        Me.btnAddCalSeason.Tag = "HideText"
        Me.btnAddCalSeason.Text = " F"
        Me.btnAddCalSeason.UseVisualStyleBackColor = True
        '
        'lblProductVariable3
        '
        Me.lblProductVariable3.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable3.Location = New System.Drawing.Point(7, 95)
        Me.lblProductVariable3.Name = "lblProductVariable3"
        Me.lblProductVariable3.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable3.TabIndex = 9
        Me.lblProductVariable3.Text = "Product Variable 3"
        '
        'ddlProductVariable3
        '
        Me.ddlProductVariable3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlProductVariable3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlProductVariable3.FormattingEnabled = True
        Me.ddlProductVariable3.Location = New System.Drawing.Point(113, 92)
        Me.ddlProductVariable3.Name = "ddlProductVariable3"
        Me.ddlProductVariable3.Size = New System.Drawing.Size(139, 21)
        Me.ddlProductVariable3.TabIndex = 10
        '
        'lblProductVariable5
        '
        Me.lblProductVariable5.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable5.Location = New System.Drawing.Point(7, 70)
        Me.lblProductVariable5.Name = "lblProductVariable5"
        Me.lblProductVariable5.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable5.TabIndex = 6
        Me.lblProductVariable5.Text = "Product Variable 5"
        '
        'ddlProductVariable5
        '
        Me.ddlProductVariable5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlProductVariable5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlProductVariable5.FormattingEnabled = True
        Me.ddlProductVariable5.Location = New System.Drawing.Point(113, 67)
        Me.ddlProductVariable5.Name = "ddlProductVariable5"
        Me.ddlProductVariable5.Size = New System.Drawing.Size(139, 21)
        Me.ddlProductVariable5.TabIndex = 7
        '
        'lblProductVariable4
        '
        Me.lblProductVariable4.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable4.Location = New System.Drawing.Point(7, 45)
        Me.lblProductVariable4.Name = "lblProductVariable4"
        Me.lblProductVariable4.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable4.TabIndex = 3
        Me.lblProductVariable4.Text = "Product Variable 4"
        '
        'ddlProductVariable4
        '
        Me.ddlProductVariable4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlProductVariable4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlProductVariable4.FormattingEnabled = True
        Me.ddlProductVariable4.Location = New System.Drawing.Point(113, 42)
        Me.ddlProductVariable4.Name = "ddlProductVariable4"
        Me.ddlProductVariable4.Size = New System.Drawing.Size(139, 21)
        Me.ddlProductVariable4.TabIndex = 4
        '
        'lblCalendarSeason
        '
        Me.lblCalendarSeason.Location = New System.Drawing.Point(7, 20)
        Me.lblCalendarSeason.Name = "lblCalendarSeason"
        Me.lblCalendarSeason.Size = New System.Drawing.Size(100, 15)
        Me.lblCalendarSeason.TabIndex = 0
        Me.lblCalendarSeason.Text = "Cal. Season"
        '
        'ddlCalSeason
        '
        Me.ddlCalSeason.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlCalSeason.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlCalSeason.FormattingEnabled = True
        Me.ddlCalSeason.Location = New System.Drawing.Point(113, 17)
        Me.ddlCalSeason.Name = "ddlCalSeason"
        Me.ddlCalSeason.Size = New System.Drawing.Size(139, 21)
        Me.ddlCalSeason.TabIndex = 1
        '
        'grpSupplier
        '
        Me.grpSupplier.Controls.Add(Me.UiCtrlAddSupplier1)
        Me.grpSupplier.Controls.Add(Me.lblSupplier)
        Me.grpSupplier.Controls.Add(Me.ddlSupplier)
        Me.grpSupplier.Location = New System.Drawing.Point(3, 266)
        Me.grpSupplier.Name = "grpSupplier"
        Me.grpSupplier.Size = New System.Drawing.Size(276, 35)
        Me.grpSupplier.TabIndex = 2
        Me.grpSupplier.TabStop = False
        '
        'UiCtrlAddSupplier1
        '
        Me.UiCtrlAddSupplier1.Location = New System.Drawing.Point(252, 12)
        Me.UiCtrlAddSupplier1.Name = "UiCtrlAddSupplier1"
        Me.UiCtrlAddSupplier1.Size = New System.Drawing.Size(20, 20)
        Me.UiCtrlAddSupplier1.SupplierCombo = Me.ddlSupplier
        Me.UiCtrlAddSupplier1.TabIndex = 8
        '
        'ddlSupplier
        '
        Me.ddlSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlSupplier.FormattingEnabled = True
        Me.ddlSupplier.Location = New System.Drawing.Point(113, 12)
        Me.ddlSupplier.Name = "ddlSupplier"
        Me.ddlSupplier.Size = New System.Drawing.Size(138, 21)
        Me.ddlSupplier.TabIndex = 5
        '
        'lblSupplier
        '
        Me.lblSupplier.Location = New System.Drawing.Point(7, 10)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(100, 22)
        Me.lblSupplier.TabIndex = 4
        Me.lblSupplier.Text = "Supplier"
        Me.lblSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblManufacturer)
        Me.GroupBox2.Controls.Add(Me.ddlManufacturer)
        Me.GroupBox2.Controls.Add(Me.lblPurchaseType)
        Me.GroupBox2.Controls.Add(Me.ddlPurchaseType)
        Me.GroupBox2.Controls.Add(Me.lblAcquireType)
        Me.GroupBox2.Controls.Add(Me.ddlAcquireType)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 307)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(276, 89)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'lblManufacturer
        '
        Me.lblManufacturer.Location = New System.Drawing.Point(7, 66)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(100, 15)
        Me.lblManufacturer.TabIndex = 6
        Me.lblManufacturer.Text = "Manufacturing"
        '
        'ddlManufacturer
        '
        Me.ddlManufacturer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlManufacturer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlManufacturer.FormattingEnabled = True
        Me.ddlManufacturer.Location = New System.Drawing.Point(113, 63)
        Me.ddlManufacturer.Name = "ddlManufacturer"
        Me.ddlManufacturer.Size = New System.Drawing.Size(139, 21)
        Me.ddlManufacturer.TabIndex = 7
        '
        'lblPurchaseType
        '
        Me.lblPurchaseType.Location = New System.Drawing.Point(7, 41)
        Me.lblPurchaseType.Name = "lblPurchaseType"
        Me.lblPurchaseType.Size = New System.Drawing.Size(100, 15)
        Me.lblPurchaseType.TabIndex = 2
        Me.lblPurchaseType.Text = "Purchase Type"
        '
        'ddlPurchaseType
        '
        Me.ddlPurchaseType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlPurchaseType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlPurchaseType.FormattingEnabled = True
        Me.ddlPurchaseType.Location = New System.Drawing.Point(113, 38)
        Me.ddlPurchaseType.Name = "ddlPurchaseType"
        Me.ddlPurchaseType.Size = New System.Drawing.Size(139, 21)
        Me.ddlPurchaseType.TabIndex = 3
        '
        'lblAcquireType
        '
        Me.lblAcquireType.Location = New System.Drawing.Point(7, 16)
        Me.lblAcquireType.Name = "lblAcquireType"
        Me.lblAcquireType.Size = New System.Drawing.Size(100, 15)
        Me.lblAcquireType.TabIndex = 0
        Me.lblAcquireType.Text = "Acquire Type"
        '
        'ddlAcquireType
        '
        Me.ddlAcquireType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlAcquireType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlAcquireType.FormattingEnabled = True
        Me.ddlAcquireType.Location = New System.Drawing.Point(113, 13)
        Me.ddlAcquireType.Name = "ddlAcquireType"
        Me.ddlAcquireType.Size = New System.Drawing.Size(139, 21)
        Me.ddlAcquireType.TabIndex = 1
        '
        'grpOwnership
        '
        Me.grpOwnership.Controls.Add(Me.optDesigned)
        Me.grpOwnership.Controls.Add(Me.optBasic)
        Me.grpOwnership.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOwnership.Location = New System.Drawing.Point(285, 3)
        Me.grpOwnership.Name = "grpOwnership"
        Me.grpOwnership.Size = New System.Drawing.Size(276, 36)
        Me.grpOwnership.TabIndex = 4
        Me.grpOwnership.TabStop = False
        '
        'optDesigned
        '
        Me.optDesigned.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optDesigned.Location = New System.Drawing.Point(146, 14)
        Me.optDesigned.Margin = New System.Windows.Forms.Padding(0)
        Me.optDesigned.Name = "optDesigned"
        Me.optDesigned.Size = New System.Drawing.Size(121, 17)
        Me.optDesigned.TabIndex = 1
        Me.optDesigned.Text = "Assembly"
        Me.optDesigned.UseVisualStyleBackColor = True
        '
        'optBasic
        '
        Me.optBasic.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optBasic.Checked = True
        Me.optBasic.Location = New System.Drawing.Point(4, 14)
        Me.optBasic.Margin = New System.Windows.Forms.Padding(0)
        Me.optBasic.Name = "optBasic"
        Me.optBasic.Size = New System.Drawing.Size(121, 17)
        Me.optBasic.TabIndex = 0
        Me.optBasic.TabStop = True
        Me.optBasic.Text = "Basic"
        Me.optBasic.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtPurConFactor)
        Me.GroupBox3.Controls.Add(Me.lblPOConversionFactor)
        Me.GroupBox3.Controls.Add(Me.lblPOConversionUnit)
        Me.GroupBox3.Controls.Add(Me.ddlPurConUnit)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(285, 45)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(276, 64)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'txtPurConFactor
        '
        Me.txtPurConFactor.Location = New System.Drawing.Point(147, 40)
        Me.txtPurConFactor.MaxLength = 5
        Me.txtPurConFactor.Name = "txtPurConFactor"
        Me.txtPurConFactor.Size = New System.Drawing.Size(120, 20)
        Me.txtPurConFactor.TabIndex = 3
        Me.txtPurConFactor.Tag = ""
        Me.txtPurConFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPOConversionFactor
        '
        Me.lblPOConversionFactor.Location = New System.Drawing.Point(6, 43)
        Me.lblPOConversionFactor.Name = "lblPOConversionFactor"
        Me.lblPOConversionFactor.Size = New System.Drawing.Size(137, 15)
        Me.lblPOConversionFactor.TabIndex = 2
        Me.lblPOConversionFactor.Text = "Purchase Conv. Factor"
        '
        'lblPOConversionUnit
        '
        Me.lblPOConversionUnit.Location = New System.Drawing.Point(7, 19)
        Me.lblPOConversionUnit.Name = "lblPOConversionUnit"
        Me.lblPOConversionUnit.Size = New System.Drawing.Size(136, 15)
        Me.lblPOConversionUnit.TabIndex = 0
        Me.lblPOConversionUnit.Text = "Purchase Conv. Unit"
        '
        'ddlPurConUnit
        '
        Me.ddlPurConUnit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlPurConUnit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlPurConUnit.FormattingEnabled = True
        Me.ddlPurConUnit.Location = New System.Drawing.Point(147, 16)
        Me.ddlPurConUnit.Name = "ddlPurConUnit"
        Me.ddlPurConUnit.Size = New System.Drawing.Size(120, 21)
        Me.ddlPurConUnit.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtSalesTax)
        Me.GroupBox4.Controls.Add(Me.lblSaleTaxRate)
        Me.GroupBox4.Controls.Add(Me.optSTatPurchasePrice)
        Me.GroupBox4.Controls.Add(Me.optSTatRetailPrice)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(285, 115)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(276, 59)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'txtSalesTax
        '
        Me.txtSalesTax.Location = New System.Drawing.Point(147, 11)
        Me.txtSalesTax.MaxLength = 10
        Me.txtSalesTax.Name = "txtSalesTax"
        Me.txtSalesTax.Size = New System.Drawing.Size(120, 20)
        Me.txtSalesTax.TabIndex = 1
        Me.txtSalesTax.Tag = ""
        Me.txtSalesTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSaleTaxRate
        '
        Me.lblSaleTaxRate.Location = New System.Drawing.Point(6, 14)
        Me.lblSaleTaxRate.Name = "lblSaleTaxRate"
        Me.lblSaleTaxRate.Size = New System.Drawing.Size(100, 15)
        Me.lblSaleTaxRate.TabIndex = 0
        Me.lblSaleTaxRate.Text = "Sale Tax (%)"
        '
        'optSTatPurchasePrice
        '
        Me.optSTatPurchasePrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optSTatPurchasePrice.Location = New System.Drawing.Point(147, 37)
        Me.optSTatPurchasePrice.Margin = New System.Windows.Forms.Padding(0)
        Me.optSTatPurchasePrice.Name = "optSTatPurchasePrice"
        Me.optSTatPurchasePrice.Size = New System.Drawing.Size(121, 17)
        Me.optSTatPurchasePrice.TabIndex = 3
        Me.optSTatPurchasePrice.Text = "At Purchase Price"
        Me.optSTatPurchasePrice.UseVisualStyleBackColor = True
        '
        'optSTatRetailPrice
        '
        Me.optSTatRetailPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optSTatRetailPrice.Checked = True
        Me.optSTatRetailPrice.Location = New System.Drawing.Point(5, 37)
        Me.optSTatRetailPrice.Margin = New System.Windows.Forms.Padding(0)
        Me.optSTatRetailPrice.Name = "optSTatRetailPrice"
        Me.optSTatRetailPrice.Size = New System.Drawing.Size(121, 17)
        Me.optSTatRetailPrice.TabIndex = 2
        Me.optSTatRetailPrice.TabStop = True
        Me.optSTatRetailPrice.Text = "At Retail Price"
        Me.optSTatRetailPrice.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtVAT)
        Me.GroupBox5.Controls.Add(Me.lblVAT)
        Me.GroupBox5.Controls.Add(Me.optVATValue)
        Me.GroupBox5.Controls.Add(Me.optVATPercentage)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(285, 180)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(276, 59)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        '
        'txtVAT
        '
        Me.txtVAT.Location = New System.Drawing.Point(147, 11)
        Me.txtVAT.MaxLength = 10
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.Size = New System.Drawing.Size(120, 20)
        Me.txtVAT.TabIndex = 1
        Me.txtVAT.Tag = ""
        Me.txtVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVAT
        '
        Me.lblVAT.Location = New System.Drawing.Point(6, 14)
        Me.lblVAT.Name = "lblVAT"
        Me.lblVAT.Size = New System.Drawing.Size(100, 15)
        Me.lblVAT.TabIndex = 0
        Me.lblVAT.Text = "VAT"
        '
        'optVATValue
        '
        Me.optVATValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optVATValue.Location = New System.Drawing.Point(146, 34)
        Me.optVATValue.Margin = New System.Windows.Forms.Padding(0)
        Me.optVATValue.Name = "optVATValue"
        Me.optVATValue.Size = New System.Drawing.Size(121, 17)
        Me.optVATValue.TabIndex = 3
        Me.optVATValue.Text = "Value"
        Me.optVATValue.UseVisualStyleBackColor = True
        '
        'optVATPercentage
        '
        Me.optVATPercentage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optVATPercentage.Checked = True
        Me.optVATPercentage.Location = New System.Drawing.Point(4, 34)
        Me.optVATPercentage.Margin = New System.Windows.Forms.Padding(0)
        Me.optVATPercentage.Name = "optVATPercentage"
        Me.optVATPercentage.Size = New System.Drawing.Size(121, 17)
        Me.optVATPercentage.TabIndex = 2
        Me.optVATPercentage.TabStop = True
        Me.optVATPercentage.Text = "Percentage"
        Me.optVATPercentage.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtAvgCost)
        Me.GroupBox6.Controls.Add(Me.lblAverageCost)
        Me.GroupBox6.Controls.Add(Me.optPercentageCost)
        Me.GroupBox6.Controls.Add(Me.optFixedCost)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(285, 245)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(276, 38)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        '
        'txtAvgCost
        '
        Me.txtAvgCost.Location = New System.Drawing.Point(147, 11)
        Me.txtAvgCost.MaxLength = 10
        Me.txtAvgCost.Name = "txtAvgCost"
        Me.txtAvgCost.Size = New System.Drawing.Size(120, 20)
        Me.txtAvgCost.TabIndex = 1
        Me.txtAvgCost.Tag = ""
        Me.txtAvgCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAverageCost
        '
        Me.lblAverageCost.Location = New System.Drawing.Point(6, 14)
        Me.lblAverageCost.Name = "lblAverageCost"
        Me.lblAverageCost.Size = New System.Drawing.Size(100, 15)
        Me.lblAverageCost.TabIndex = 0
        Me.lblAverageCost.Text = "Average Cost"
        '
        'optPercentageCost
        '
        Me.optPercentageCost.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optPercentageCost.Location = New System.Drawing.Point(146, 39)
        Me.optPercentageCost.Margin = New System.Windows.Forms.Padding(0)
        Me.optPercentageCost.Name = "optPercentageCost"
        Me.optPercentageCost.Size = New System.Drawing.Size(121, 17)
        Me.optPercentageCost.TabIndex = 3
        Me.optPercentageCost.Text = "Percentage"
        Me.optPercentageCost.UseVisualStyleBackColor = True
        Me.optPercentageCost.Visible = False
        '
        'optFixedCost
        '
        Me.optFixedCost.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optFixedCost.Checked = True
        Me.optFixedCost.Location = New System.Drawing.Point(4, 39)
        Me.optFixedCost.Margin = New System.Windows.Forms.Padding(0)
        Me.optFixedCost.Name = "optFixedCost"
        Me.optFixedCost.Size = New System.Drawing.Size(121, 17)
        Me.optFixedCost.TabIndex = 2
        Me.optFixedCost.TabStop = True
        Me.optFixedCost.Text = "Fixed"
        Me.optFixedCost.UseVisualStyleBackColor = True
        Me.optFixedCost.Visible = False
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.txtNoPieces)
        Me.GroupBox13.Controls.Add(Me.lblNoPieces)
        Me.GroupBox13.Controls.Add(Me.lblPriceDate)
        Me.GroupBox13.Controls.Add(Me.txtQty)
        Me.GroupBox13.Controls.Add(Me.lblOpeningQty)
        Me.GroupBox13.Controls.Add(Me.txtPrice)
        Me.GroupBox13.Controls.Add(Me.lblPrice)
        Me.GroupBox13.Controls.Add(Me.dtOpeningDate)
        Me.GroupBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox13.Location = New System.Drawing.Point(285, 289)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(276, 107)
        Me.GroupBox13.TabIndex = 9
        Me.GroupBox13.TabStop = False
        '
        'txtNoPieces
        '
        Me.txtNoPieces.Location = New System.Drawing.Point(148, 59)
        Me.txtNoPieces.MaxLength = 9
        Me.txtNoPieces.Name = "txtNoPieces"
        Me.txtNoPieces.Size = New System.Drawing.Size(120, 20)
        Me.txtNoPieces.TabIndex = 9
        Me.txtNoPieces.Tag = ""
        Me.txtNoPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNoPieces
        '
        Me.lblNoPieces.Location = New System.Drawing.Point(7, 62)
        Me.lblNoPieces.Name = "lblNoPieces"
        Me.lblNoPieces.Size = New System.Drawing.Size(100, 15)
        Me.lblNoPieces.TabIndex = 8
        Me.lblNoPieces.Text = "No of Pieces "
        '
        'lblPriceDate
        '
        Me.lblPriceDate.Location = New System.Drawing.Point(7, 15)
        Me.lblPriceDate.Name = "lblPriceDate"
        Me.lblPriceDate.Size = New System.Drawing.Size(100, 15)
        Me.lblPriceDate.TabIndex = 0
        Me.lblPriceDate.Text = "Date"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(148, 83)
        Me.txtQty.MaxLength = 9
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(120, 20)
        Me.txtQty.TabIndex = 5
        Me.txtQty.Tag = ""
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQty.Visible = False
        '
        'lblOpeningQty
        '
        Me.lblOpeningQty.Location = New System.Drawing.Point(7, 84)
        Me.lblOpeningQty.Name = "lblOpeningQty"
        Me.lblOpeningQty.Size = New System.Drawing.Size(100, 15)
        Me.lblOpeningQty.TabIndex = 4
        Me.lblOpeningQty.Text = "Qty"
        Me.lblOpeningQty.Visible = False
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(148, 35)
        Me.txtPrice.MaxLength = 10
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(120, 20)
        Me.txtPrice.TabIndex = 3
        Me.txtPrice.Tag = ""
        Me.txtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrice
        '
        Me.lblPrice.Location = New System.Drawing.Point(6, 38)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(100, 15)
        Me.lblPrice.TabIndex = 2
        Me.lblPrice.Text = "Price"
        '
        'dtOpeningDate
        '
        Me.dtOpeningDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtOpeningDate.Location = New System.Drawing.Point(147, 12)
        Me.dtOpeningDate.Name = "dtOpeningDate"
        Me.dtOpeningDate.Size = New System.Drawing.Size(120, 20)
        Me.dtOpeningDate.TabIndex = 1
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.chkNoBarcodePrint)
        Me.GroupBox14.Controls.Add(Me.chkUserPrice)
        Me.GroupBox14.Controls.Add(Me.chkSetDefaultSizeColor)
        Me.GroupBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox14.Location = New System.Drawing.Point(574, 450)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(433, 66)
        Me.GroupBox14.TabIndex = 12
        Me.GroupBox14.TabStop = False
        '
        'chkNoBarcodePrint
        '
        Me.chkNoBarcodePrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoBarcodePrint.Location = New System.Drawing.Point(291, 15)
        Me.chkNoBarcodePrint.Name = "chkNoBarcodePrint"
        Me.chkNoBarcodePrint.Size = New System.Drawing.Size(129, 17)
        Me.chkNoBarcodePrint.TabIndex = 3
        Me.chkNoBarcodePrint.Text = "No Barcode Print"
        Me.chkNoBarcodePrint.UseVisualStyleBackColor = True
        '
        'chkUserPrice
        '
        Me.chkUserPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUserPrice.Location = New System.Drawing.Point(9, 15)
        Me.chkUserPrice.Name = "chkUserPrice"
        Me.chkUserPrice.Size = New System.Drawing.Size(129, 17)
        Me.chkUserPrice.TabIndex = 1
        Me.chkUserPrice.Text = "User Price"
        Me.chkUserPrice.UseVisualStyleBackColor = True
        '
        'chkSetDefaultSizeColor
        '
        Me.chkSetDefaultSizeColor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSetDefaultSizeColor.Location = New System.Drawing.Point(9, 41)
        Me.chkSetDefaultSizeColor.Name = "chkSetDefaultSizeColor"
        Me.chkSetDefaultSizeColor.Size = New System.Drawing.Size(129, 17)
        Me.chkSetDefaultSizeColor.TabIndex = 2
        Me.chkSetDefaultSizeColor.Text = "Default Size && Color"
        Me.chkSetDefaultSizeColor.UseVisualStyleBackColor = True
        '
        'grpMisc
        '
        Me.grpMisc.Controls.Add(Me.lblProductIndex)
        Me.grpMisc.Controls.Add(Me.lblTechnicalDetail)
        Me.grpMisc.Controls.Add(Me.lblProductCreationDate)
        Me.grpMisc.Controls.Add(Me.dtCreationDate)
        Me.grpMisc.Controls.Add(Me.chkActiveProduct)
        Me.grpMisc.Controls.Add(Me.txtTechDetails)
        Me.grpMisc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMisc.Location = New System.Drawing.Point(574, 6)
        Me.grpMisc.Name = "grpMisc"
        Me.grpMisc.Size = New System.Drawing.Size(432, 97)
        Me.grpMisc.TabIndex = 10
        Me.grpMisc.TabStop = False
        '
        'lblProductIndex
        '
        Me.lblProductIndex.Location = New System.Drawing.Point(6, 13)
        Me.lblProductIndex.Name = "lblProductIndex"
        Me.lblProductIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductIndex.Size = New System.Drawing.Size(414, 18)
        Me.lblProductIndex.TabIndex = 7
        Me.lblProductIndex.Text = "Product N of M"
        Me.lblProductIndex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTechnicalDetail
        '
        Me.lblTechnicalDetail.Location = New System.Drawing.Point(6, 58)
        Me.lblTechnicalDetail.Name = "lblTechnicalDetail"
        Me.lblTechnicalDetail.Size = New System.Drawing.Size(100, 15)
        Me.lblTechnicalDetail.TabIndex = 2
        Me.lblTechnicalDetail.Text = "Technical Detail"
        '
        'lblProductCreationDate
        '
        Me.lblProductCreationDate.Location = New System.Drawing.Point(203, 36)
        Me.lblProductCreationDate.Name = "lblProductCreationDate"
        Me.lblProductCreationDate.Size = New System.Drawing.Size(100, 15)
        Me.lblProductCreationDate.TabIndex = 1
        Me.lblProductCreationDate.Text = "Creation Date"
        '
        'dtCreationDate
        '
        Me.dtCreationDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtCreationDate.Location = New System.Drawing.Point(309, 33)
        Me.dtCreationDate.Name = "dtCreationDate"
        Me.dtCreationDate.Size = New System.Drawing.Size(111, 20)
        Me.dtCreationDate.TabIndex = 2
        '
        'chkActiveProduct
        '
        Me.chkActiveProduct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActiveProduct.Checked = True
        Me.chkActiveProduct.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActiveProduct.Enabled = False
        Me.chkActiveProduct.Location = New System.Drawing.Point(6, 36)
        Me.chkActiveProduct.Name = "chkActiveProduct"
        Me.chkActiveProduct.Size = New System.Drawing.Size(129, 17)
        Me.chkActiveProduct.TabIndex = 0
        Me.chkActiveProduct.Text = "Active"
        Me.chkActiveProduct.UseVisualStyleBackColor = True
        '
        'txtTechDetails
        '
        Me.txtTechDetails.Location = New System.Drawing.Point(121, 55)
        Me.txtTechDetails.MaxLength = 250
        Me.txtTechDetails.Multiline = True
        Me.txtTechDetails.Name = "txtTechDetails"
        Me.txtTechDetails.Size = New System.Drawing.Size(299, 36)
        Me.txtTechDetails.TabIndex = 3
        '
        'grpSizeColor
        '
        Me.grpSizeColor.Controls.Add(Me.pnlProductCodeOnly)
        Me.grpSizeColor.Controls.Add(Me.lblCombinationsCount)
        Me.grpSizeColor.Controls.Add(Me.lblSizesCount)
        Me.grpSizeColor.Controls.Add(Me.btnAddCombination)
        Me.grpSizeColor.Controls.Add(Me.btnAddSize)
        Me.grpSizeColor.Controls.Add(Me.grdCombinations)
        Me.grpSizeColor.Controls.Add(Me.btnAllSizes)
        Me.grpSizeColor.Controls.Add(Me.btnInvertSizes)
        Me.grpSizeColor.Controls.Add(Me.grdSizes)
        Me.grpSizeColor.Controls.Add(Me.btntAllCombinations)
        Me.grpSizeColor.Controls.Add(Me.btnInvertCombinations)
        Me.grpSizeColor.Controls.Add(Me.lblColorList)
        Me.grpSizeColor.Controls.Add(Me.lblSizeList)
        Me.grpSizeColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSizeColor.Location = New System.Drawing.Point(574, 103)
        Me.grpSizeColor.Name = "grpSizeColor"
        Me.grpSizeColor.Size = New System.Drawing.Size(433, 342)
        Me.grpSizeColor.TabIndex = 11
        Me.grpSizeColor.TabStop = False
        '
        'pnlProductCodeOnly
        '
        Me.pnlProductCodeOnly.Controls.Add(Me.grpBoxInvLevel)
        Me.pnlProductCodeOnly.Location = New System.Drawing.Point(8, 11)
        Me.pnlProductCodeOnly.Name = "pnlProductCodeOnly"
        Me.pnlProductCodeOnly.Size = New System.Drawing.Size(418, 327)
        Me.pnlProductCodeOnly.TabIndex = 81
        '
        'grpBoxInvLevel
        '
        Me.grpBoxInvLevel.Controls.Add(Me.txtMaximum)
        Me.grpBoxInvLevel.Controls.Add(Me.lblMax)
        Me.grpBoxInvLevel.Controls.Add(Me.txtOptimal)
        Me.grpBoxInvLevel.Controls.Add(Me.lblOpt)
        Me.grpBoxInvLevel.Controls.Add(Me.txtMinimum)
        Me.grpBoxInvLevel.Controls.Add(Me.lblMin)
        Me.grpBoxInvLevel.Location = New System.Drawing.Point(7, 4)
        Me.grpBoxInvLevel.Name = "grpBoxInvLevel"
        Me.grpBoxInvLevel.Size = New System.Drawing.Size(405, 87)
        Me.grpBoxInvLevel.TabIndex = 1
        Me.grpBoxInvLevel.TabStop = False
        Me.grpBoxInvLevel.Text = "Inventory Level"
        '
        'txtMaximum
        '
        Me.txtMaximum.Location = New System.Drawing.Point(269, 44)
        Me.txtMaximum.MaxLength = 7
        Me.txtMaximum.Name = "txtMaximum"
        Me.txtMaximum.Size = New System.Drawing.Size(107, 20)
        Me.txtMaximum.TabIndex = 43
        Me.txtMaximum.Tag = ""
        Me.txtMaximum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(266, 22)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(107, 15)
        Me.lblMax.TabIndex = 42
        Me.lblMax.Text = "Maximum"
        '
        'txtOptimal
        '
        Me.txtOptimal.Location = New System.Drawing.Point(139, 44)
        Me.txtOptimal.MaxLength = 7
        Me.txtOptimal.Name = "txtOptimal"
        Me.txtOptimal.Size = New System.Drawing.Size(107, 20)
        Me.txtOptimal.TabIndex = 41
        Me.txtOptimal.Tag = ""
        Me.txtOptimal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOpt
        '
        Me.lblOpt.Location = New System.Drawing.Point(136, 22)
        Me.lblOpt.Name = "lblOpt"
        Me.lblOpt.Size = New System.Drawing.Size(107, 15)
        Me.lblOpt.TabIndex = 40
        Me.lblOpt.Text = "Optimal"
        '
        'txtMinimum
        '
        Me.txtMinimum.Location = New System.Drawing.Point(12, 44)
        Me.txtMinimum.MaxLength = 7
        Me.txtMinimum.Name = "txtMinimum"
        Me.txtMinimum.Size = New System.Drawing.Size(107, 20)
        Me.txtMinimum.TabIndex = 39
        Me.txtMinimum.Tag = ""
        Me.txtMinimum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(9, 22)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(107, 15)
        Me.lblMin.TabIndex = 38
        Me.lblMin.Text = "Minimum"
        '
        'lblCombinationsCount
        '
        Me.lblCombinationsCount.Location = New System.Drawing.Point(205, 323)
        Me.lblCombinationsCount.Name = "lblCombinationsCount"
        Me.lblCombinationsCount.Size = New System.Drawing.Size(100, 15)
        Me.lblCombinationsCount.TabIndex = 85
        Me.lblCombinationsCount.Text = "[0/0]"
        '
        'lblSizesCount
        '
        Me.lblSizesCount.Location = New System.Drawing.Point(12, 323)
        Me.lblSizesCount.Name = "lblSizesCount"
        Me.lblSizesCount.Size = New System.Drawing.Size(100, 15)
        Me.lblSizesCount.TabIndex = 84
        Me.lblSizesCount.Text = "[0/0]"
        '
        'btnAddCombination
        '
        Me.btnAddCombination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddCombination.BackgroundImage = CType(resources.GetObject("btnAddCombination.BackgroundImage"), System.Drawing.Image)
        Me.btnAddCombination.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddCombination.ImageKey = "(none)"
        Me.btnAddCombination.Location = New System.Drawing.Point(400, 76)
        Me.btnAddCombination.Name = "btnAddCombination"
        Me.btnAddCombination.Size = New System.Drawing.Size(20, 22)
        Me.btnAddCombination.TabIndex = 82
        Me.btnAddCombination.TabStop = False
        Me.btnAddCombination.Tag = "HideText"
        Me.btnAddCombination.Text = " F"
        Me.btnAddCombination.UseVisualStyleBackColor = True
        '
        'btnAddSize
        '
        Me.btnAddSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddSize.BackgroundImage = CType(resources.GetObject("btnAddSize.BackgroundImage"), System.Drawing.Image)
        Me.btnAddSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSize.ImageKey = "(none)"
        Me.btnAddSize.Location = New System.Drawing.Point(166, 76)
        Me.btnAddSize.Name = "btnAddSize"
        Me.btnAddSize.Size = New System.Drawing.Size(20, 22)
        Me.btnAddSize.TabIndex = 83
        Me.btnAddSize.TabStop = False
        Me.btnAddSize.Tag = "HideText"
        Me.btnAddSize.Text = " F"
        Me.btnAddSize.UseVisualStyleBackColor = True
        '
        'grdCombinations
        '
        Me.grdCombinations.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdCombinations_DesignTimeLayout.LayoutString = resources.GetString("grdCombinations_DesignTimeLayout.LayoutString")
        Me.grdCombinations.DesignTimeLayout = grdCombinations_DesignTimeLayout
        Me.grdCombinations.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdCombinations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdCombinations.GroupByBoxVisible = False
        Me.grdCombinations.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdCombinations.Location = New System.Drawing.Point(207, 27)
        Me.grdCombinations.Name = "grdCombinations"
        Me.grdCombinations.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdCombinations.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdCombinations.Size = New System.Drawing.Size(190, 292)
        Me.grdCombinations.TabIndex = 6
        Me.grdCombinations.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'btnAllSizes
        '
        Me.btnAllSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllSizes.Location = New System.Drawing.Point(166, 29)
        Me.btnAllSizes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAllSizes.Name = "btnAllSizes"
        Me.btnAllSizes.Size = New System.Drawing.Size(20, 22)
        Me.btnAllSizes.TabIndex = 2
        Me.btnAllSizes.Tag = "HideText"
        Me.btnAllSizes.Text = "A"
        Me.btnAllSizes.UseVisualStyleBackColor = True
        '
        'btnInvertSizes
        '
        Me.btnInvertSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvertSizes.Location = New System.Drawing.Point(166, 51)
        Me.btnInvertSizes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInvertSizes.Name = "btnInvertSizes"
        Me.btnInvertSizes.Size = New System.Drawing.Size(20, 22)
        Me.btnInvertSizes.TabIndex = 3
        Me.btnInvertSizes.Tag = "HideText"
        Me.btnInvertSizes.Text = "I"
        Me.btnInvertSizes.UseVisualStyleBackColor = True
        '
        'grdSizes
        '
        Me.grdSizes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdSizes_DesignTimeLayout.LayoutString = resources.GetString("grdSizes_DesignTimeLayout.LayoutString")
        Me.grdSizes.DesignTimeLayout = grdSizes_DesignTimeLayout
        Me.grdSizes.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdSizes.GroupByBoxVisible = False
        Me.grdSizes.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdSizes.Location = New System.Drawing.Point(9, 29)
        Me.grdSizes.Name = "grdSizes"
        Me.grdSizes.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdSizes.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdSizes.Size = New System.Drawing.Size(154, 289)
        Me.grdSizes.TabIndex = 1
        Me.grdSizes.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'btntAllCombinations
        '
        Me.btntAllCombinations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntAllCombinations.Location = New System.Drawing.Point(400, 29)
        Me.btntAllCombinations.Margin = New System.Windows.Forms.Padding(0)
        Me.btntAllCombinations.Name = "btntAllCombinations"
        Me.btntAllCombinations.Size = New System.Drawing.Size(20, 22)
        Me.btntAllCombinations.TabIndex = 7
        Me.btntAllCombinations.Tag = "HideText"
        Me.btntAllCombinations.Text = "A"
        Me.btntAllCombinations.UseVisualStyleBackColor = True
        '
        'btnInvertCombinations
        '
        Me.btnInvertCombinations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvertCombinations.Location = New System.Drawing.Point(400, 51)
        Me.btnInvertCombinations.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInvertCombinations.Name = "btnInvertCombinations"
        Me.btnInvertCombinations.Size = New System.Drawing.Size(20, 22)
        Me.btnInvertCombinations.TabIndex = 8
        Me.btnInvertCombinations.Tag = "HideText"
        Me.btnInvertCombinations.Text = "I"
        Me.btnInvertCombinations.UseVisualStyleBackColor = True
        '
        'lblColorList
        '
        Me.lblColorList.Location = New System.Drawing.Point(205, 11)
        Me.lblColorList.Name = "lblColorList"
        Me.lblColorList.Size = New System.Drawing.Size(175, 15)
        Me.lblColorList.TabIndex = 5
        Me.lblColorList.Text = "Product Combinations"
        '
        'lblSizeList
        '
        Me.lblSizeList.Location = New System.Drawing.Point(6, 12)
        Me.lblSizeList.Name = "lblSizeList"
        Me.lblSizeList.Size = New System.Drawing.Size(175, 15)
        Me.lblSizeList.TabIndex = 0
        Me.lblSizeList.Text = "Product Sizes"
        '
        'grpShopDefinition
        '
        Me.grpShopDefinition.Controls.Add(Me.btnDeletePict)
        Me.grpShopDefinition.Controls.Add(Me.btnAddTemplate)
        Me.grpShopDefinition.Controls.Add(Me.btnAddLineItem)
        Me.grpShopDefinition.Controls.Add(Me.btnRefresh)
        Me.grpShopDefinition.Controls.Add(Me.btnSetDefaultValue)
        Me.grpShopDefinition.Controls.Add(Me.btnResetDefaultValues)
        Me.grpShopDefinition.Controls.Add(Me.btnProductPicture)
        Me.grpShopDefinition.Controls.Add(Me.pbProductImage)
        Me.grpShopDefinition.Controls.Add(Me.UiCtrlProductCode1)
        Me.grpShopDefinition.Controls.Add(Me.lblLineItem)
        Me.grpShopDefinition.Controls.Add(Me.ddlLineItem)
        Me.grpShopDefinition.Controls.Add(Me.txtVendorCode)
        Me.grpShopDefinition.Controls.Add(Me.lblVendorCode)
        Me.grpShopDefinition.Controls.Add(Me.lblProductCode)
        Me.grpShopDefinition.Controls.Add(Me.txtName)
        Me.grpShopDefinition.Controls.Add(Me.lblProductName)
        Me.grpShopDefinition.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpShopDefinition.Location = New System.Drawing.Point(9, 5)
        Me.grpShopDefinition.Name = "grpShopDefinition"
        Me.grpShopDefinition.Size = New System.Drawing.Size(559, 116)
        Me.grpShopDefinition.TabIndex = 0
        Me.grpShopDefinition.TabStop = False
        '
        'btnDeletePict
        '
        Me.btnDeletePict.AutoSize = True
        Me.btnDeletePict.LinkColor = System.Drawing.Color.Red
        Me.btnDeletePict.Location = New System.Drawing.Point(496, 14)
        Me.btnDeletePict.Name = "btnDeletePict"
        Me.btnDeletePict.Size = New System.Drawing.Size(14, 13)
        Me.btnDeletePict.TabIndex = 54
        Me.btnDeletePict.TabStop = True
        Me.btnDeletePict.Text = "X"
        '
        'btnAddTemplate
        '
        Me.btnAddTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTemplate.BackgroundImage = CType(resources.GetObject("btnAddTemplate.BackgroundImage"), System.Drawing.Image)
        Me.btnAddTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddTemplate.ImageKey = "Help.ico"
        Me.btnAddTemplate.Location = New System.Drawing.Point(272, 39)
        Me.btnAddTemplate.Name = "btnAddTemplate"
        Me.btnAddTemplate.Size = New System.Drawing.Size(20, 21)
        Me.btnAddTemplate.TabIndex = 53
        Me.btnAddTemplate.TabStop = False
        Me.btnAddTemplate.Tag = "HideText"
        Me.btnAddTemplate.Text = " F"
        Me.btnAddTemplate.UseVisualStyleBackColor = True
        '
        'btnAddLineItem
        '
        Me.btnAddLineItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddLineItem.BackgroundImage = CType(resources.GetObject("btnAddLineItem.BackgroundImage"), System.Drawing.Image)
        Me.btnAddLineItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddLineItem.ImageKey = "Help.ico"
        Me.btnAddLineItem.Location = New System.Drawing.Point(246, 14)
        Me.btnAddLineItem.Name = "btnAddLineItem"
        Me.btnAddLineItem.Size = New System.Drawing.Size(20, 21)
        Me.btnAddLineItem.TabIndex = 52
        Me.btnAddLineItem.TabStop = False
        Me.btnAddLineItem.Tag = "HideText"
        Me.btnAddLineItem.Text = " F"
        Me.btnAddLineItem.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(271, 14)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(60, 21)
        Me.btnRefresh.TabIndex = 31
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnSetDefaultValue
        '
        Me.btnSetDefaultValue.Location = New System.Drawing.Point(337, 39)
        Me.btnSetDefaultValue.Name = "btnSetDefaultValue"
        Me.btnSetDefaultValue.Size = New System.Drawing.Size(89, 21)
        Me.btnSetDefaultValue.TabIndex = 30
        Me.btnSetDefaultValue.Text = "Set Default"
        Me.btnSetDefaultValue.UseVisualStyleBackColor = True
        '
        'btnResetDefaultValues
        '
        Me.btnResetDefaultValues.Location = New System.Drawing.Point(337, 14)
        Me.btnResetDefaultValues.Name = "btnResetDefaultValues"
        Me.btnResetDefaultValues.Size = New System.Drawing.Size(89, 21)
        Me.btnResetDefaultValues.TabIndex = 29
        Me.btnResetDefaultValues.Text = "Reset Default"
        Me.btnResetDefaultValues.UseVisualStyleBackColor = True
        '
        'btnProductPicture
        '
        Me.btnProductPicture.Location = New System.Drawing.Point(431, 94)
        Me.btnProductPicture.Name = "btnProductPicture"
        Me.btnProductPicture.Size = New System.Drawing.Size(82, 21)
        Me.btnProductPicture.TabIndex = 8
        Me.btnProductPicture.Text = "Select Image"
        Me.btnProductPicture.UseVisualStyleBackColor = True
        '
        'pbProductImage
        '
        Me.pbProductImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbProductImage.Image = CType(resources.GetObject("pbProductImage.Image"), System.Drawing.Image)
        Me.pbProductImage.Location = New System.Drawing.Point(432, 9)
        Me.pbProductImage.Name = "pbProductImage"
        Me.pbProductImage.Size = New System.Drawing.Size(81, 81)
        Me.pbProductImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbProductImage.TabIndex = 28
        Me.pbProductImage.TabStop = False
        '
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode1.ApplyLineItemFilter = True
        Me.UiCtrlProductCode1.ClearAfterSelection = False
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = 0
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = Nothing
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Me.ddlLineItem
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = False
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(113, 39)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = 0
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.F3
        Me.UiCtrlProductCode1.ProductID = 0
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.F2
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(153, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.Stock = 0
        Me.UiCtrlProductCode1.TabIndex = 3
        Me.UiCtrlProductCode1.Tag = "IsRequired"
        Me.UiCtrlProductCode1.UsingForSessions = False
        Me.UiCtrlProductCode1.VAT = 0
        Me.UiCtrlProductCode1.VatType = ""
        Me.UiCtrlProductCode1.VatValue = 0
        Me.UiCtrlProductCode1.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'ddlLineItem
        '
        Me.ddlLineItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ddlLineItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ddlLineItem.FormattingEnabled = True
        Me.ddlLineItem.Location = New System.Drawing.Point(113, 14)
        Me.ddlLineItem.Name = "ddlLineItem"
        Me.ddlLineItem.Size = New System.Drawing.Size(133, 21)
        Me.ddlLineItem.TabIndex = 1
        '
        'lblLineItem
        '
        Me.lblLineItem.Location = New System.Drawing.Point(7, 17)
        Me.lblLineItem.Name = "lblLineItem"
        Me.lblLineItem.Size = New System.Drawing.Size(100, 15)
        Me.lblLineItem.TabIndex = 0
        Me.lblLineItem.Text = "Line Item"
        '
        'txtVendorCode
        '
        Me.txtVendorCode.Location = New System.Drawing.Point(113, 86)
        Me.txtVendorCode.MaxLength = 50
        Me.txtVendorCode.Name = "txtVendorCode"
        Me.txtVendorCode.Size = New System.Drawing.Size(249, 20)
        Me.txtVendorCode.TabIndex = 7
        Me.txtVendorCode.Tag = ""
        '
        'lblVendorCode
        '
        Me.lblVendorCode.Location = New System.Drawing.Point(7, 89)
        Me.lblVendorCode.Name = "lblVendorCode"
        Me.lblVendorCode.Size = New System.Drawing.Size(100, 15)
        Me.lblVendorCode.TabIndex = 6
        Me.lblVendorCode.Text = "Other Code"
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(7, 42)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(100, 15)
        Me.lblProductCode.TabIndex = 2
        Me.lblProductCode.Text = "Product Code"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(113, 63)
        Me.txtName.MaxLength = 250
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(249, 20)
        Me.txtName.TabIndex = 5
        Me.txtName.Tag = "IsRequired"
        '
        'lblProductName
        '
        Me.lblProductName.Location = New System.Drawing.Point(7, 66)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(100, 15)
        Me.lblProductName.TabIndex = 4
        Me.lblProductName.Text = "Product Name"
        '
        'TabPgProductPrice
        '
        Me.TabPgProductPrice.Controls.Add(Me.GroupBox12)
        Me.TabPgProductPrice.Controls.Add(Me.GroupBox7)
        Me.TabPgProductPrice.Location = New System.Drawing.Point(4, 22)
        Me.TabPgProductPrice.Name = "TabPgProductPrice"
        Me.TabPgProductPrice.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgProductPrice.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgProductPrice.TabIndex = 1
        Me.TabPgProductPrice.Text = "Product Price"
        Me.TabPgProductPrice.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox12.Controls.Add(Me.grdProductPrice)
        Me.GroupBox12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox12.Location = New System.Drawing.Point(8, 246)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(1003, 274)
        Me.GroupBox12.TabIndex = 1
        Me.GroupBox12.TabStop = False
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdProductPrice
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(996, 25)
        Me.UiCtrlGridBar2.TabIndex = 1
        '
        'grdProductPrice
        '
        Me.grdProductPrice.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdProductPrice.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdProductPrice.EmptyRows = True
        Me.grdProductPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdProductPrice.GroupByBoxVisible = False
        Me.grdProductPrice.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdProductPrice.Location = New System.Drawing.Point(4, 40)
        Me.grdProductPrice.Name = "grdProductPrice"
        Me.grdProductPrice.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.grdProductPrice.Size = New System.Drawing.Size(996, 223)
        Me.grdProductPrice.TabIndex = 1
        Me.grdProductPrice.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lblProductCombinationsCount)
        Me.GroupBox7.Controls.Add(Me.lblProductSizesCount)
        Me.GroupBox7.Controls.Add(Me.lblProductCombinbations)
        Me.GroupBox7.Controls.Add(Me.btnAllProductCombinatons)
        Me.GroupBox7.Controls.Add(Me.btnInvertProductCombinations)
        Me.GroupBox7.Controls.Add(Me.grdProductCombinations)
        Me.GroupBox7.Controls.Add(Me.lblProductSizes)
        Me.GroupBox7.Controls.Add(Me.btnAllProductSizes)
        Me.GroupBox7.Controls.Add(Me.btnInvertProductSizes)
        Me.GroupBox7.Controls.Add(Me.grdProductSizes)
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Controls.Add(Me.lblProductInfo1)
        Me.GroupBox7.Controls.Add(Me.pnlPriceSizeColor)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1003, 234)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'lblProductCombinationsCount
        '
        Me.lblProductCombinationsCount.Location = New System.Drawing.Point(240, 201)
        Me.lblProductCombinationsCount.Name = "lblProductCombinationsCount"
        Me.lblProductCombinationsCount.Size = New System.Drawing.Size(100, 15)
        Me.lblProductCombinationsCount.TabIndex = 12
        Me.lblProductCombinationsCount.Text = "[0/0]"
        '
        'lblProductSizesCount
        '
        Me.lblProductSizesCount.Location = New System.Drawing.Point(13, 201)
        Me.lblProductSizesCount.Name = "lblProductSizesCount"
        Me.lblProductSizesCount.Size = New System.Drawing.Size(100, 15)
        Me.lblProductSizesCount.TabIndex = 11
        Me.lblProductSizesCount.Text = "[0/0]"
        '
        'lblProductCombinbations
        '
        Me.lblProductCombinbations.Location = New System.Drawing.Point(245, 62)
        Me.lblProductCombinbations.Name = "lblProductCombinbations"
        Me.lblProductCombinbations.Size = New System.Drawing.Size(152, 15)
        Me.lblProductCombinbations.TabIndex = 6
        Me.lblProductCombinbations.Text = "Product Combinations"
        '
        'btnAllProductCombinatons
        '
        Me.btnAllProductCombinatons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllProductCombinatons.Location = New System.Drawing.Point(429, 80)
        Me.btnAllProductCombinatons.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAllProductCombinatons.Name = "btnAllProductCombinatons"
        Me.btnAllProductCombinatons.Size = New System.Drawing.Size(20, 21)
        Me.btnAllProductCombinatons.TabIndex = 8
        Me.btnAllProductCombinatons.Tag = "HideText"
        Me.btnAllProductCombinatons.Text = "A"
        Me.btnAllProductCombinatons.UseVisualStyleBackColor = True
        '
        'btnInvertProductCombinations
        '
        Me.btnInvertProductCombinations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvertProductCombinations.Location = New System.Drawing.Point(429, 102)
        Me.btnInvertProductCombinations.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInvertProductCombinations.Name = "btnInvertProductCombinations"
        Me.btnInvertProductCombinations.Size = New System.Drawing.Size(20, 21)
        Me.btnInvertProductCombinations.TabIndex = 9
        Me.btnInvertProductCombinations.Tag = "HideText"
        Me.btnInvertProductCombinations.Text = "I"
        Me.btnInvertProductCombinations.UseVisualStyleBackColor = True
        '
        'grdProductCombinations
        '
        Me.grdProductCombinations.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdProductCombinations_DesignTimeLayout.LayoutString = resources.GetString("grdProductCombinations_DesignTimeLayout.LayoutString")
        Me.grdProductCombinations.DesignTimeLayout = grdProductCombinations_DesignTimeLayout
        Me.grdProductCombinations.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdProductCombinations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdProductCombinations.GroupByBoxVisible = False
        Me.grdProductCombinations.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdProductCombinations.Location = New System.Drawing.Point(243, 80)
        Me.grdProductCombinations.Name = "grdProductCombinations"
        Me.grdProductCombinations.Size = New System.Drawing.Size(183, 116)
        Me.grdProductCombinations.TabIndex = 7
        '
        'lblProductSizes
        '
        Me.lblProductSizes.Location = New System.Drawing.Point(16, 62)
        Me.lblProductSizes.Name = "lblProductSizes"
        Me.lblProductSizes.Size = New System.Drawing.Size(152, 15)
        Me.lblProductSizes.TabIndex = 2
        Me.lblProductSizes.Text = "Product Sizes"
        '
        'btnAllProductSizes
        '
        Me.btnAllProductSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllProductSizes.Location = New System.Drawing.Point(171, 80)
        Me.btnAllProductSizes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAllProductSizes.Name = "btnAllProductSizes"
        Me.btnAllProductSizes.Size = New System.Drawing.Size(20, 21)
        Me.btnAllProductSizes.TabIndex = 4
        Me.btnAllProductSizes.Tag = "HideText"
        Me.btnAllProductSizes.Text = "A"
        Me.btnAllProductSizes.UseVisualStyleBackColor = True
        '
        'btnInvertProductSizes
        '
        Me.btnInvertProductSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvertProductSizes.Location = New System.Drawing.Point(171, 102)
        Me.btnInvertProductSizes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInvertProductSizes.Name = "btnInvertProductSizes"
        Me.btnInvertProductSizes.Size = New System.Drawing.Size(20, 21)
        Me.btnInvertProductSizes.TabIndex = 5
        Me.btnInvertProductSizes.Tag = "HideText"
        Me.btnInvertProductSizes.Text = "I"
        Me.btnInvertProductSizes.UseVisualStyleBackColor = True
        '
        'grdProductSizes
        '
        Me.grdProductSizes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdProductSizes_DesignTimeLayout.LayoutString = resources.GetString("grdProductSizes_DesignTimeLayout.LayoutString")
        Me.grdProductSizes.DesignTimeLayout = grdProductSizes_DesignTimeLayout
        Me.grdProductSizes.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdProductSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdProductSizes.GroupByBoxVisible = False
        Me.grdProductSizes.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdProductSizes.Location = New System.Drawing.Point(14, 80)
        Me.grdProductSizes.Name = "grdProductSizes"
        Me.grdProductSizes.Size = New System.Drawing.Size(154, 116)
        Me.grdProductSizes.TabIndex = 3
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkShowHistory)
        Me.GroupBox9.Controls.Add(Me.btnViewPriceList)
        Me.GroupBox9.Controls.Add(Me.lblNewPriceDate)
        Me.GroupBox9.Controls.Add(Me.txtProductPrice)
        Me.GroupBox9.Controls.Add(Me.lblNewPrice)
        Me.GroupBox9.Controls.Add(Me.dtPriceStartDate)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(717, 51)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(276, 177)
        Me.GroupBox9.TabIndex = 10
        Me.GroupBox9.TabStop = False
        '
        'chkShowHistory
        '
        Me.chkShowHistory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowHistory.Location = New System.Drawing.Point(141, 154)
        Me.chkShowHistory.Name = "chkShowHistory"
        Me.chkShowHistory.Size = New System.Drawing.Size(129, 17)
        Me.chkShowHistory.TabIndex = 5
        Me.chkShowHistory.Text = "Show &History"
        Me.chkShowHistory.UseVisualStyleBackColor = True
        '
        'btnViewPriceList
        '
        Me.btnViewPriceList.Location = New System.Drawing.Point(6, 66)
        Me.btnViewPriceList.Name = "btnViewPriceList"
        Me.btnViewPriceList.Size = New System.Drawing.Size(264, 41)
        Me.btnViewPriceList.TabIndex = 4
        Me.btnViewPriceList.Tag = ""
        Me.btnViewPriceList.Text = "View Price List"
        Me.btnViewPriceList.UseVisualStyleBackColor = True
        Me.btnViewPriceList.Visible = False
        '
        'lblNewPriceDate
        '
        Me.lblNewPriceDate.Location = New System.Drawing.Point(7, 19)
        Me.lblNewPriceDate.Name = "lblNewPriceDate"
        Me.lblNewPriceDate.Size = New System.Drawing.Size(100, 15)
        Me.lblNewPriceDate.TabIndex = 0
        Me.lblNewPriceDate.Text = "Start &Date"
        '
        'txtProductPrice
        '
        Me.txtProductPrice.Location = New System.Drawing.Point(145, 40)
        Me.txtProductPrice.MaxLength = 9
        Me.txtProductPrice.Name = "txtProductPrice"
        Me.txtProductPrice.Size = New System.Drawing.Size(122, 20)
        Me.txtProductPrice.TabIndex = 3
        Me.txtProductPrice.Tag = "IsRequired"
        Me.txtProductPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNewPrice
        '
        Me.lblNewPrice.Location = New System.Drawing.Point(6, 43)
        Me.lblNewPrice.Name = "lblNewPrice"
        Me.lblNewPrice.Size = New System.Drawing.Size(100, 15)
        Me.lblNewPrice.TabIndex = 2
        Me.lblNewPrice.Text = "P&rice"
        '
        'dtPriceStartDate
        '
        Me.dtPriceStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPriceStartDate.Location = New System.Drawing.Point(145, 15)
        Me.dtPriceStartDate.Name = "dtPriceStartDate"
        Me.dtPriceStartDate.Size = New System.Drawing.Size(122, 20)
        Me.dtPriceStartDate.TabIndex = 1
        '
        'lblProductInfo1
        '
        Me.lblProductInfo1.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductInfo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProductInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductInfo1.Location = New System.Drawing.Point(2, 8)
        Me.lblProductInfo1.Name = "lblProductInfo1"
        Me.lblProductInfo1.Size = New System.Drawing.Size(991, 40)
        Me.lblProductInfo1.TabIndex = 0
        Me.lblProductInfo1.Text = "Selected Product Info"
        Me.lblProductInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPriceSizeColor
        '
        Me.pnlPriceSizeColor.Location = New System.Drawing.Point(7, 60)
        Me.pnlPriceSizeColor.Name = "pnlPriceSizeColor"
        Me.pnlPriceSizeColor.Size = New System.Drawing.Size(452, 164)
        Me.pnlPriceSizeColor.TabIndex = 1
        Me.pnlPriceSizeColor.Visible = False
        '
        'TabPgBarcodeLabels
        '
        Me.TabPgBarcodeLabels.Controls.Add(Me.GroupBox8)
        Me.TabPgBarcodeLabels.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBarcodeLabels.Name = "TabPgBarcodeLabels"
        Me.TabPgBarcodeLabels.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgBarcodeLabels.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgBarcodeLabels.TabIndex = 2
        Me.TabPgBarcodeLabels.Text = "Barcode Labels"
        Me.TabPgBarcodeLabels.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.lblBarcodeCombinitions)
        Me.GroupBox8.Controls.Add(Me.grpBarcodePrintOptions)
        Me.GroupBox8.Controls.Add(Me.grdBarcodeCombinitions)
        Me.GroupBox8.Controls.Add(Me.lblBarcodeSizes)
        Me.GroupBox8.Controls.Add(Me.grdBarcodeSizes)
        Me.GroupBox8.Controls.Add(Me.GroupBox10)
        Me.GroupBox8.Controls.Add(Me.lblProductInfo2)
        Me.GroupBox8.Controls.Add(Me.pnlBarcodeSizeColor)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1000, 512)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        '
        'lblBarcodeCombinitions
        '
        Me.lblBarcodeCombinitions.Location = New System.Drawing.Point(257, 59)
        Me.lblBarcodeCombinitions.Name = "lblBarcodeCombinitions"
        Me.lblBarcodeCombinitions.Size = New System.Drawing.Size(152, 15)
        Me.lblBarcodeCombinitions.TabIndex = 5
        Me.lblBarcodeCombinitions.Text = "Product Combinations"
        '
        'grpBarcodePrintOptions
        '
        Me.grpBarcodePrintOptions.Controls.Add(Me.btnGenerateBarcode)
        Me.grpBarcodePrintOptions.Controls.Add(Me.chkBarcodePrintPreview)
        Me.grpBarcodePrintOptions.Controls.Add(Me.txtNoOfCopies)
        Me.grpBarcodePrintOptions.Controls.Add(Me.lblBarcodeNoOfCopies)
        Me.grpBarcodePrintOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBarcodePrintOptions.Location = New System.Drawing.Point(15, 443)
        Me.grpBarcodePrintOptions.Name = "grpBarcodePrintOptions"
        Me.grpBarcodePrintOptions.Size = New System.Drawing.Size(585, 64)
        Me.grpBarcodePrintOptions.TabIndex = 3
        Me.grpBarcodePrintOptions.TabStop = False
        Me.grpBarcodePrintOptions.Text = "Printing Options"
        '
        'btnGenerateBarcode
        '
        Me.btnGenerateBarcode.Location = New System.Drawing.Point(381, 16)
        Me.btnGenerateBarcode.Name = "btnGenerateBarcode"
        Me.btnGenerateBarcode.Size = New System.Drawing.Size(187, 41)
        Me.btnGenerateBarcode.TabIndex = 3
        Me.btnGenerateBarcode.Tag = ""
        Me.btnGenerateBarcode.Text = "Generate Barcode >>>"
        Me.btnGenerateBarcode.UseVisualStyleBackColor = True
        '
        'chkBarcodePrintPreview
        '
        Me.chkBarcodePrintPreview.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBarcodePrintPreview.Checked = True
        Me.chkBarcodePrintPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBarcodePrintPreview.Location = New System.Drawing.Point(6, 41)
        Me.chkBarcodePrintPreview.Name = "chkBarcodePrintPreview"
        Me.chkBarcodePrintPreview.Size = New System.Drawing.Size(120, 17)
        Me.chkBarcodePrintPreview.TabIndex = 3
        Me.chkBarcodePrintPreview.Text = "Print Preview"
        Me.chkBarcodePrintPreview.UseVisualStyleBackColor = True
        '
        'txtNoOfCopies
        '
        Me.txtNoOfCopies.Location = New System.Drawing.Point(112, 15)
        Me.txtNoOfCopies.MaxLength = 3
        Me.txtNoOfCopies.Name = "txtNoOfCopies"
        Me.txtNoOfCopies.Size = New System.Drawing.Size(69, 20)
        Me.txtNoOfCopies.TabIndex = 1
        Me.txtNoOfCopies.Tag = "IsRequired"
        Me.txtNoOfCopies.Text = "1"
        Me.txtNoOfCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBarcodeNoOfCopies
        '
        Me.lblBarcodeNoOfCopies.Location = New System.Drawing.Point(6, 18)
        Me.lblBarcodeNoOfCopies.Name = "lblBarcodeNoOfCopies"
        Me.lblBarcodeNoOfCopies.Size = New System.Drawing.Size(100, 15)
        Me.lblBarcodeNoOfCopies.TabIndex = 0
        Me.lblBarcodeNoOfCopies.Text = "No of Copies"
        '
        'grdBarcodeCombinitions
        '
        Me.grdBarcodeCombinitions.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdBarcodeCombinitions_DesignTimeLayout.LayoutString = resources.GetString("grdBarcodeCombinitions_DesignTimeLayout.LayoutString")
        Me.grdBarcodeCombinitions.DesignTimeLayout = grdBarcodeCombinitions_DesignTimeLayout
        Me.grdBarcodeCombinitions.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdBarcodeCombinitions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdBarcodeCombinitions.GroupByBoxVisible = False
        Me.grdBarcodeCombinitions.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdBarcodeCombinitions.Location = New System.Drawing.Point(255, 77)
        Me.grdBarcodeCombinitions.Name = "grdBarcodeCombinitions"
        Me.grdBarcodeCombinitions.Size = New System.Drawing.Size(183, 133)
        Me.grdBarcodeCombinitions.TabIndex = 6
        '
        'lblBarcodeSizes
        '
        Me.lblBarcodeSizes.Location = New System.Drawing.Point(18, 59)
        Me.lblBarcodeSizes.Name = "lblBarcodeSizes"
        Me.lblBarcodeSizes.Size = New System.Drawing.Size(152, 15)
        Me.lblBarcodeSizes.TabIndex = 3
        Me.lblBarcodeSizes.Text = "Product Sizes"
        '
        'grdBarcodeSizes
        '
        Me.grdBarcodeSizes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdBarcodeSizes_DesignTimeLayout.LayoutString = resources.GetString("grdBarcodeSizes_DesignTimeLayout.LayoutString")
        Me.grdBarcodeSizes.DesignTimeLayout = grdBarcodeSizes_DesignTimeLayout
        Me.grdBarcodeSizes.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdBarcodeSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdBarcodeSizes.GroupByBoxVisible = False
        Me.grdBarcodeSizes.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdBarcodeSizes.Location = New System.Drawing.Point(16, 77)
        Me.grdBarcodeSizes.Name = "grdBarcodeSizes"
        Me.grdBarcodeSizes.Size = New System.Drawing.Size(154, 133)
        Me.grdBarcodeSizes.TabIndex = 4
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.optBarcodeLableRange)
        Me.GroupBox10.Controls.Add(Me.pbBarcodeImage)
        Me.GroupBox10.Controls.Add(Me.GroupBox16)
        Me.GroupBox10.Controls.Add(Me.GroupBox15)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(15, 236)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(585, 204)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        '
        'optBarcodeLableRange
        '
        Me.optBarcodeLableRange.Checked = True
        Me.optBarcodeLableRange.Location = New System.Drawing.Point(310, 17)
        Me.optBarcodeLableRange.Margin = New System.Windows.Forms.Padding(0)
        Me.optBarcodeLableRange.Name = "optBarcodeLableRange"
        Me.optBarcodeLableRange.Size = New System.Drawing.Size(121, 17)
        Me.optBarcodeLableRange.TabIndex = 0
        Me.optBarcodeLableRange.TabStop = True
        Me.optBarcodeLableRange.Text = "Label's Range"
        Me.optBarcodeLableRange.UseVisualStyleBackColor = True
        '
        'pbBarcodeImage
        '
        Me.pbBarcodeImage.Location = New System.Drawing.Point(6, 16)
        Me.pbBarcodeImage.Name = "pbBarcodeImage"
        Me.pbBarcodeImage.Size = New System.Drawing.Size(287, 180)
        Me.pbBarcodeImage.TabIndex = 33
        Me.pbBarcodeImage.TabStop = False
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.txtNoOfLabels)
        Me.GroupBox16.Controls.Add(Me.optBarcodeLabelQty)
        Me.GroupBox16.Controls.Add(Me.lblBarcodeLableQty)
        Me.GroupBox16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox16.Location = New System.Drawing.Point(299, 145)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(276, 51)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.TabStop = False
        '
        'txtNoOfLabels
        '
        Me.txtNoOfLabels.Location = New System.Drawing.Point(147, 25)
        Me.txtNoOfLabels.MaxLength = 3
        Me.txtNoOfLabels.Name = "txtNoOfLabels"
        Me.txtNoOfLabels.Size = New System.Drawing.Size(122, 20)
        Me.txtNoOfLabels.TabIndex = 2
        Me.txtNoOfLabels.Tag = "IsRequired"
        Me.txtNoOfLabels.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'optBarcodeLabelQty
        '
        Me.optBarcodeLabelQty.Location = New System.Drawing.Point(13, 0)
        Me.optBarcodeLabelQty.Margin = New System.Windows.Forms.Padding(0)
        Me.optBarcodeLabelQty.Name = "optBarcodeLabelQty"
        Me.optBarcodeLabelQty.Size = New System.Drawing.Size(121, 17)
        Me.optBarcodeLabelQty.TabIndex = 0
        Me.optBarcodeLabelQty.Text = "No of Labels"
        Me.optBarcodeLabelQty.UseVisualStyleBackColor = True
        '
        'lblBarcodeLableQty
        '
        Me.lblBarcodeLableQty.Location = New System.Drawing.Point(8, 28)
        Me.lblBarcodeLableQty.Name = "lblBarcodeLableQty"
        Me.lblBarcodeLableQty.Size = New System.Drawing.Size(100, 15)
        Me.lblBarcodeLableQty.TabIndex = 1
        Me.lblBarcodeLableQty.Text = "No of Labels"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.lblTotalRows)
        Me.GroupBox15.Controls.Add(Me.txtRowTo)
        Me.GroupBox15.Controls.Add(Me.lblRowTo)
        Me.GroupBox15.Controls.Add(Me.txtRowFrom)
        Me.GroupBox15.Controls.Add(Me.lblRowFrom)
        Me.GroupBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox15.Location = New System.Drawing.Point(299, 19)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(276, 117)
        Me.GroupBox15.TabIndex = 2
        Me.GroupBox15.TabStop = False
        '
        'lblTotalRows
        '
        Me.lblTotalRows.Location = New System.Drawing.Point(8, 89)
        Me.lblTotalRows.Name = "lblTotalRows"
        Me.lblTotalRows.Size = New System.Drawing.Size(261, 15)
        Me.lblTotalRows.TabIndex = 4
        Me.lblTotalRows.Text = "Total Rows:"
        '
        'txtRowTo
        '
        Me.txtRowTo.Location = New System.Drawing.Point(147, 57)
        Me.txtRowTo.MaxLength = 3
        Me.txtRowTo.Name = "txtRowTo"
        Me.txtRowTo.Size = New System.Drawing.Size(122, 20)
        Me.txtRowTo.TabIndex = 4
        Me.txtRowTo.Tag = "ReadOnly"
        Me.txtRowTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRowTo
        '
        Me.lblRowTo.Location = New System.Drawing.Point(8, 60)
        Me.lblRowTo.Name = "lblRowTo"
        Me.lblRowTo.Size = New System.Drawing.Size(100, 15)
        Me.lblRowTo.TabIndex = 3
        Me.lblRowTo.Text = "Row To"
        '
        'txtRowFrom
        '
        Me.txtRowFrom.Location = New System.Drawing.Point(147, 31)
        Me.txtRowFrom.MaxLength = 3
        Me.txtRowFrom.Name = "txtRowFrom"
        Me.txtRowFrom.Size = New System.Drawing.Size(122, 20)
        Me.txtRowFrom.TabIndex = 2
        Me.txtRowFrom.Tag = "ReadOnly"
        Me.txtRowFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRowFrom
        '
        Me.lblRowFrom.Location = New System.Drawing.Point(8, 34)
        Me.lblRowFrom.Name = "lblRowFrom"
        Me.lblRowFrom.Size = New System.Drawing.Size(100, 15)
        Me.lblRowFrom.TabIndex = 1
        Me.lblRowFrom.Text = "Row From"
        '
        'lblProductInfo2
        '
        Me.lblProductInfo2.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductInfo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProductInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductInfo2.Location = New System.Drawing.Point(2, 8)
        Me.lblProductInfo2.Name = "lblProductInfo2"
        Me.lblProductInfo2.Size = New System.Drawing.Size(992, 40)
        Me.lblProductInfo2.TabIndex = 1
        Me.lblProductInfo2.Text = "Selected Product Info"
        Me.lblProductInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBarcodeSizeColor
        '
        Me.pnlBarcodeSizeColor.Location = New System.Drawing.Point(9, 51)
        Me.pnlBarcodeSizeColor.Name = "pnlBarcodeSizeColor"
        Me.pnlBarcodeSizeColor.Size = New System.Drawing.Size(459, 164)
        Me.pnlBarcodeSizeColor.TabIndex = 2
        Me.pnlBarcodeSizeColor.Visible = False
        '
        'TabPgAssembly
        '
        Me.TabPgAssembly.Controls.Add(Me.GroupBox18)
        Me.TabPgAssembly.Controls.Add(Me.GroupBox17)
        Me.TabPgAssembly.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAssembly.Name = "TabPgAssembly"
        Me.TabPgAssembly.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgAssembly.TabIndex = 6
        Me.TabPgAssembly.Text = "Product Assembly"
        Me.TabPgAssembly.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox18.Controls.Add(Me.grdAssembly)
        Me.GroupBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox18.Location = New System.Drawing.Point(9, 161)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(1003, 355)
        Me.GroupBox18.TabIndex = 22
        Me.GroupBox18.TabStop = False
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar3.MyGrid = Me.grdAssembly
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(996, 25)
        Me.UiCtrlGridBar3.TabIndex = 6
        '
        'grdAssembly
        '
        Me.grdAssembly.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAssembly.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAssembly.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAssembly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAssembly.GroupByBoxVisible = False
        Me.grdAssembly.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAssembly.Location = New System.Drawing.Point(4, 40)
        Me.grdAssembly.Name = "grdAssembly"
        Me.grdAssembly.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.grdAssembly.Size = New System.Drawing.Size(996, 308)
        Me.grdAssembly.TabIndex = 7
        Me.grdAssembly.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAssembly.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label1)
        Me.GroupBox17.Controls.Add(Me.txtAssemblyProduct)
        Me.GroupBox17.Controls.Add(Me.lblProductInfoAssembly)
        Me.GroupBox17.Controls.Add(Me.Panel2)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1003, 150)
        Me.GroupBox17.TabIndex = 6
        Me.GroupBox17.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 17)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Product Assembly"
        '
        'txtAssemblyProduct
        '
        Me.txtAssemblyProduct.AllowHold = False
        Me.txtAssemblyProduct.AllowiWeightBarCodeScanning = False
        Me.txtAssemblyProduct.ApplyLineItemFilter = False
        Me.txtAssemblyProduct.BackColor = System.Drawing.Color.White
        Me.txtAssemblyProduct.ClearAfterSelection = False
        Me.txtAssemblyProduct.CombinitionCode = ""
        Me.txtAssemblyProduct.CombinitionID = 0
        Me.txtAssemblyProduct.CombinitionName = ""
        Me.txtAssemblyProduct.CostPrice = 0
        Me.txtAssemblyProduct.CustomerBarCodeEnabled = False
        Me.txtAssemblyProduct.EditMask = Nothing
        Me.txtAssemblyProduct.FilterByLineItemCombo = Nothing
        Me.txtAssemblyProduct.IsNewRecord = True
        Me.txtAssemblyProduct.KeepFocus = True
        Me.txtAssemblyProduct.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.LastSelectedLineItem = Nothing
        Me.txtAssemblyProduct.LineItemID = 0
        Me.txtAssemblyProduct.LineItemName = ""
        Me.txtAssemblyProduct.Location = New System.Drawing.Point(188, 70)
        Me.txtAssemblyProduct.Name = "txtAssemblyProduct"
        Me.txtAssemblyProduct.NewMode = False
        Me.txtAssemblyProduct.Price = 0
        Me.txtAssemblyProduct.ProductCode = ""
        Me.txtAssemblyProduct.ProductCombinitionID = 0
        Me.txtAssemblyProduct.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.ProductID = 0
        Me.txtAssemblyProduct.ProductItemID = 0
        Me.txtAssemblyProduct.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtAssemblyProduct.SessionQty = 0
        Me.txtAssemblyProduct.Size = New System.Drawing.Size(223, 20)
        Me.txtAssemblyProduct.SizeCode = ""
        Me.txtAssemblyProduct.SizeID = 0
        Me.txtAssemblyProduct.SizeName = ""
        Me.txtAssemblyProduct.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtAssemblyProduct.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtAssemblyProduct.Stock = 0
        Me.txtAssemblyProduct.TabIndex = 34
        Me.txtAssemblyProduct.Tag = Nothing
        Me.txtAssemblyProduct.UsingForSessions = False
        Me.txtAssemblyProduct.VAT = 0
        Me.txtAssemblyProduct.VatType = ""
        Me.txtAssemblyProduct.VatValue = 0
        Me.txtAssemblyProduct.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lblProductInfoAssembly
        '
        Me.lblProductInfoAssembly.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductInfoAssembly.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProductInfoAssembly.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductInfoAssembly.Location = New System.Drawing.Point(2, 8)
        Me.lblProductInfoAssembly.Name = "lblProductInfoAssembly"
        Me.lblProductInfoAssembly.Size = New System.Drawing.Size(991, 40)
        Me.lblProductInfoAssembly.TabIndex = 9
        Me.lblProductInfoAssembly.Text = "Selected Product Info"
        Me.lblProductInfoAssembly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiCtrlProductCode)
        Me.Panel2.Controls.Add(Me.btnAddAssemblyInGrid)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.txtAssemblyQty)
        Me.Panel2.Location = New System.Drawing.Point(4, 97)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(989, 44)
        Me.Panel2.TabIndex = 88
        '
        'uiCtrlProductCode
        '
        Me.uiCtrlProductCode.AllowHold = False
        Me.uiCtrlProductCode.AllowiWeightBarCodeScanning = False
        Me.uiCtrlProductCode.ApplyLineItemFilter = False
        Me.uiCtrlProductCode.BackColor = System.Drawing.Color.White
        Me.uiCtrlProductCode.ClearAfterSelection = False
        Me.uiCtrlProductCode.CombinitionCode = ""
        Me.uiCtrlProductCode.CombinitionID = 0
        Me.uiCtrlProductCode.CombinitionName = ""
        Me.uiCtrlProductCode.CostPrice = 0
        Me.uiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.uiCtrlProductCode.EditMask = Nothing
        Me.uiCtrlProductCode.FilterByLineItemCombo = Nothing
        Me.uiCtrlProductCode.IsNewRecord = False
        Me.uiCtrlProductCode.KeepFocus = False
        Me.uiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.uiCtrlProductCode.LineItemID = 0
        Me.uiCtrlProductCode.LineItemName = ""
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(184, 10)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = True
        Me.uiCtrlProductCode.Price = 0
        Me.uiCtrlProductCode.ProductCode = ""
        Me.uiCtrlProductCode.ProductCombinitionID = 0
        Me.uiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductID = 0
        Me.uiCtrlProductCode.ProductItemID = 0
        Me.uiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.uiCtrlProductCode.SessionQty = 0
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(223, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.Stock = 0
        Me.uiCtrlProductCode.TabIndex = 35
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.UsingForSessions = False
        Me.uiCtrlProductCode.VAT = 0
        Me.uiCtrlProductCode.VatType = ""
        Me.uiCtrlProductCode.VatValue = 0
        Me.uiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'btnAddAssemblyInGrid
        '
        Me.btnAddAssemblyInGrid.Location = New System.Drawing.Point(645, 10)
        Me.btnAddAssemblyInGrid.Name = "btnAddAssemblyInGrid"
        Me.btnAddAssemblyInGrid.Size = New System.Drawing.Size(60, 26)
        Me.btnAddAssemblyInGrid.TabIndex = 37
        Me.btnAddAssemblyInGrid.Tag = ""
        Me.btnAddAssemblyInGrid.Text = "Add"
        Me.btnAddAssemblyInGrid.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(37, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Product"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(454, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 15)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Qty"
        '
        'txtAssemblyQty
        '
        Me.txtAssemblyQty.Location = New System.Drawing.Point(500, 12)
        Me.txtAssemblyQty.MaxLength = 7
        Me.txtAssemblyQty.Name = "txtAssemblyQty"
        Me.txtAssemblyQty.Size = New System.Drawing.Size(122, 20)
        Me.txtAssemblyQty.TabIndex = 36
        Me.txtAssemblyQty.Tag = "IsRequired"
        '
        'tabpgOpeningStock
        '
        Me.tabpgOpeningStock.Controls.Add(Me.GroupBox20)
        Me.tabpgOpeningStock.Controls.Add(Me.GroupBox19)
        Me.tabpgOpeningStock.Location = New System.Drawing.Point(4, 22)
        Me.tabpgOpeningStock.Name = "tabpgOpeningStock"
        Me.tabpgOpeningStock.Size = New System.Drawing.Size(1020, 527)
        Me.tabpgOpeningStock.TabIndex = 7
        Me.tabpgOpeningStock.Text = "Opening Stock"
        Me.tabpgOpeningStock.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.gridbarOpeningStock)
        Me.GroupBox20.Controls.Add(Me.grdOpeningStock)
        Me.GroupBox20.Controls.Add(Me.pnlOpeningShop)
        Me.GroupBox20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox20.Location = New System.Drawing.Point(10, 69)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(1003, 446)
        Me.GroupBox20.TabIndex = 23
        Me.GroupBox20.TabStop = False
        '
        'gridbarOpeningStock
        '
        Me.gridbarOpeningStock.Location = New System.Drawing.Point(336, 10)
        Me.gridbarOpeningStock.MyGrid = Me.grdOpeningStock
        Me.gridbarOpeningStock.Name = "gridbarOpeningStock"
        Me.gridbarOpeningStock.Size = New System.Drawing.Size(662, 25)
        Me.gridbarOpeningStock.TabIndex = 6
        '
        'grdOpeningStock
        '
        Me.grdOpeningStock.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdOpeningStock.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdOpeningStock.EmptyRows = True
        Me.grdOpeningStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdOpeningStock.GroupByBoxVisible = False
        Me.grdOpeningStock.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdOpeningStock.Location = New System.Drawing.Point(4, 40)
        Me.grdOpeningStock.Name = "grdOpeningStock"
        Me.grdOpeningStock.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.grdOpeningStock.Size = New System.Drawing.Size(996, 400)
        Me.grdOpeningStock.TabIndex = 7
        Me.grdOpeningStock.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'pnlOpeningShop
        '
        Me.pnlOpeningShop.Controls.Add(Me.cmbOpeningShop)
        Me.pnlOpeningShop.Controls.Add(Me.lblOpeningShop)
        Me.pnlOpeningShop.Location = New System.Drawing.Point(6, 10)
        Me.pnlOpeningShop.Name = "pnlOpeningShop"
        Me.pnlOpeningShop.Size = New System.Drawing.Size(324, 29)
        Me.pnlOpeningShop.TabIndex = 10
        '
        'cmbOpeningShop
        '
        Me.cmbOpeningShop.FormattingEnabled = True
        Me.cmbOpeningShop.Location = New System.Drawing.Point(98, 4)
        Me.cmbOpeningShop.Name = "cmbOpeningShop"
        Me.cmbOpeningShop.Size = New System.Drawing.Size(217, 21)
        Me.cmbOpeningShop.TabIndex = 9
        '
        'lblOpeningShop
        '
        Me.lblOpeningShop.AutoSize = True
        Me.lblOpeningShop.Location = New System.Drawing.Point(6, 7)
        Me.lblOpeningShop.Name = "lblOpeningShop"
        Me.lblOpeningShop.Size = New System.Drawing.Size(65, 13)
        Me.lblOpeningShop.TabIndex = 8
        Me.lblOpeningShop.Text = "Select Shop"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.lblProductInfoOpeningStock)
        Me.GroupBox19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox19.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(1003, 57)
        Me.GroupBox19.TabIndex = 7
        Me.GroupBox19.TabStop = False
        '
        'lblProductInfoOpeningStock
        '
        Me.lblProductInfoOpeningStock.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductInfoOpeningStock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProductInfoOpeningStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductInfoOpeningStock.Location = New System.Drawing.Point(2, 8)
        Me.lblProductInfoOpeningStock.Name = "lblProductInfoOpeningStock"
        Me.lblProductInfoOpeningStock.Size = New System.Drawing.Size(991, 40)
        Me.lblProductInfoOpeningStock.TabIndex = 9
        Me.lblProductInfoOpeningStock.Text = "Selected Product Info"
        Me.lblProductInfoOpeningStock.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPgAllProducts
        '
        Me.TabPgAllProducts.Controls.Add(Me.GroupBox11)
        Me.TabPgAllProducts.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAllProducts.Name = "TabPgAllProducts"
        Me.TabPgAllProducts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgAllProducts.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgAllProducts.TabIndex = 5
        Me.TabPgAllProducts.Text = "All Product List"
        Me.TabPgAllProducts.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox11.Controls.Add(Me.lblProductInfo3)
        Me.GroupBox11.Controls.Add(Me.GrdAllRecords)
        Me.GroupBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox11.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1003, 512)
        Me.GroupBox11.TabIndex = 8
        Me.GroupBox11.TabStop = False
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(5, 51)
        Me.UiCtrlGridBar1.MyGrid = Me.GrdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar1.TabIndex = 10
        '
        'GrdAllRecords
        '
        Me.GrdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GrdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GrdAllRecords.EmptyRows = True
        Me.GrdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.GrdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrdAllRecords.GroupByBoxVisible = False
        Me.GrdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GrdAllRecords.Location = New System.Drawing.Point(6, 85)
        Me.GrdAllRecords.Name = "GrdAllRecords"
        Me.GrdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.GrdAllRecords.Size = New System.Drawing.Size(991, 421)
        Me.GrdAllRecords.TabIndex = 11
        Me.GrdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'lblProductInfo3
        '
        Me.lblProductInfo3.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductInfo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProductInfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductInfo3.Location = New System.Drawing.Point(2, 8)
        Me.lblProductInfo3.Name = "lblProductInfo3"
        Me.lblProductInfo3.Size = New System.Drawing.Size(995, 40)
        Me.lblProductInfo3.TabIndex = 9
        Me.lblProductInfo3.Text = "Selected Product Info"
        Me.lblProductInfo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHelpForKeys
        '
        Me.btnHelpForKeys.Image = CType(resources.GetObject("btnHelpForKeys.Image"), System.Drawing.Image)
        Me.btnHelpForKeys.Location = New System.Drawing.Point(989, 0)
        Me.btnHelpForKeys.Name = "btnHelpForKeys"
        Me.btnHelpForKeys.Size = New System.Drawing.Size(21, 22)
        Me.btnHelpForKeys.TabIndex = 51
        Me.btnHelpForKeys.Tag = "HideText"
        Me.btnHelpForKeys.UseVisualStyleBackColor = True
        '
        'chkSetDefault
        '
        Me.chkSetDefault.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSetDefault.Location = New System.Drawing.Point(587, 639)
        Me.chkSetDefault.Name = "chkSetDefault"
        Me.chkSetDefault.Size = New System.Drawing.Size(129, 17)
        Me.chkSetDefault.TabIndex = 0
        Me.chkSetDefault.Text = "Set Default"
        Me.chkSetDefault.UseVisualStyleBackColor = True
        Me.chkSetDefault.Visible = False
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
        Me.Panel1.Location = New System.Drawing.Point(0, 556)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 6
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 1)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 1)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(565, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 1)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(511, 1)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 1)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Enabled = False
        Me.btnUpdate.Location = New System.Drawing.Point(457, 1)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 1)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(403, 1)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Enabled = False
        Me.btnNew.Location = New System.Drawing.Point(349, 1)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'browseImage
        '
        Me.browseImage.Filter = "BMP Files|*.bmp|GIF Files|*.gif|JPEG Files|*.jpg"
        Me.browseImage.Title = "Select Product Image"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 17)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Product Assembly"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(991, 40)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Selected Product Info"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.UiCtrlProductCode3)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Location = New System.Drawing.Point(4, 97)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(989, 44)
        Me.Panel3.TabIndex = 88
        '
        'UiCtrlProductCode3
        '
        Me.UiCtrlProductCode3.AllowHold = False
        Me.UiCtrlProductCode3.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode3.ApplyLineItemFilter = False
        Me.UiCtrlProductCode3.BackColor = System.Drawing.Color.White
        Me.UiCtrlProductCode3.ClearAfterSelection = False
        Me.UiCtrlProductCode3.CombinitionCode = ""
        Me.UiCtrlProductCode3.CombinitionID = 0
        Me.UiCtrlProductCode3.CombinitionName = ""
        Me.UiCtrlProductCode3.CostPrice = 0
        Me.UiCtrlProductCode3.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode3.EditMask = Nothing
        Me.UiCtrlProductCode3.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode3.IsNewRecord = False
        Me.UiCtrlProductCode3.KeepFocus = True
        Me.UiCtrlProductCode3.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode3.LineItemID = 0
        Me.UiCtrlProductCode3.LineItemName = ""
        Me.UiCtrlProductCode3.Location = New System.Drawing.Point(184, 10)
        Me.UiCtrlProductCode3.Name = "UiCtrlProductCode3"
        Me.UiCtrlProductCode3.NewMode = False
        Me.UiCtrlProductCode3.Price = 0
        Me.UiCtrlProductCode3.ProductCode = ""
        Me.UiCtrlProductCode3.ProductCombinitionID = 0
        Me.UiCtrlProductCode3.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.ProductID = 0
        Me.UiCtrlProductCode3.ProductItemID = 0
        Me.UiCtrlProductCode3.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode3.SessionQty = 0
        Me.UiCtrlProductCode3.Size = New System.Drawing.Size(223, 20)
        Me.UiCtrlProductCode3.SizeCode = ""
        Me.UiCtrlProductCode3.SizeID = 0
        Me.UiCtrlProductCode3.SizeName = ""
        Me.UiCtrlProductCode3.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode3.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode3.Stock = 0
        Me.UiCtrlProductCode3.TabIndex = 3
        Me.UiCtrlProductCode3.Tag = Nothing
        Me.UiCtrlProductCode3.UsingForSessions = False
        Me.UiCtrlProductCode3.VAT = 0
        Me.UiCtrlProductCode3.VatType = ""
        Me.UiCtrlProductCode3.VatValue = 0
        Me.UiCtrlProductCode3.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(645, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 26)
        Me.Button1.TabIndex = 33
        Me.Button1.Tag = ""
        Me.Button1.Text = "Add"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(37, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 15)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Product"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(454, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 15)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Qty"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(500, 12)
        Me.TextBox1.MaxLength = 6
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(122, 20)
        Me.TextBox1.TabIndex = 29
        Me.TextBox1.Tag = "IsRequired"
        '
        'GridEX1
        '
        Me.GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX1.EmptyRows = True
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(4, 40)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.GridEX1.Size = New System.Drawing.Size(996, 308)
        Me.GridEX1.TabIndex = 7
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlProductCode2
        '
        Me.UiCtrlProductCode2.AllowHold = False
        Me.UiCtrlProductCode2.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode2.ApplyLineItemFilter = False
        Me.UiCtrlProductCode2.BackColor = System.Drawing.Color.White
        Me.UiCtrlProductCode2.ClearAfterSelection = False
        Me.UiCtrlProductCode2.CombinitionCode = ""
        Me.UiCtrlProductCode2.CombinitionID = 0
        Me.UiCtrlProductCode2.CombinitionName = ""
        Me.UiCtrlProductCode2.CostPrice = 0
        Me.UiCtrlProductCode2.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode2.EditMask = Nothing
        Me.UiCtrlProductCode2.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode2.IsNewRecord = False
        Me.UiCtrlProductCode2.KeepFocus = True
        Me.UiCtrlProductCode2.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode2.LineItemID = 0
        Me.UiCtrlProductCode2.LineItemName = ""
        Me.UiCtrlProductCode2.Location = New System.Drawing.Point(188, 70)
        Me.UiCtrlProductCode2.Name = "UiCtrlProductCode2"
        Me.UiCtrlProductCode2.NewMode = False
        Me.UiCtrlProductCode2.Price = 0
        Me.UiCtrlProductCode2.ProductCode = ""
        Me.UiCtrlProductCode2.ProductCombinitionID = 0
        Me.UiCtrlProductCode2.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.ProductID = 0
        Me.UiCtrlProductCode2.ProductItemID = 0
        Me.UiCtrlProductCode2.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode2.SessionQty = 0
        Me.UiCtrlProductCode2.Size = New System.Drawing.Size(223, 20)
        Me.UiCtrlProductCode2.SizeCode = ""
        Me.UiCtrlProductCode2.SizeID = 0
        Me.UiCtrlProductCode2.SizeName = ""
        Me.UiCtrlProductCode2.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode2.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.Stock = 0
        Me.UiCtrlProductCode2.TabIndex = 89
        Me.UiCtrlProductCode2.Tag = Nothing
        Me.UiCtrlProductCode2.UsingForSessions = False
        Me.UiCtrlProductCode2.VAT = 0
        Me.UiCtrlProductCode2.VatType = ""
        Me.UiCtrlProductCode2.VatValue = 0
        Me.UiCtrlProductCode2.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'UiCtrlGridBar4
        '
        Me.UiCtrlGridBar4.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar4.MyGrid = Me.GridEX1
        Me.UiCtrlGridBar4.Name = "UiCtrlGridBar4"
        Me.UiCtrlGridBar4.Size = New System.Drawing.Size(996, 25)
        Me.UiCtrlGridBar4.TabIndex = 6
        '
        'frmDefProduct
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.btnHelpForKeys)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabProduct)
        Me.Controls.Add(Me.chkSetDefault)
        Me.KeyPreview = True
        Me.Name = "frmDefProduct"
        Me.Text = "Product Definition"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabProduct.ResumeLayout(False)
        Me.TabPgProduct.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpInvoiceOptions.ResumeLayout(False)
        Me.grpSupplier.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpOwnership.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.grpMisc.ResumeLayout(False)
        Me.grpMisc.PerformLayout()
        Me.grpSizeColor.ResumeLayout(False)
        Me.pnlProductCodeOnly.ResumeLayout(False)
        Me.grpBoxInvLevel.ResumeLayout(False)
        Me.grpBoxInvLevel.PerformLayout()
        CType(Me.grdCombinations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSizes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShopDefinition.ResumeLayout(False)
        Me.grpShopDefinition.PerformLayout()
        CType(Me.pbProductImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgProductPrice.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.grdProductPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.grdProductCombinations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProductSizes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPgBarcodeLabels.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.grpBarcodePrintOptions.ResumeLayout(False)
        Me.grpBarcodePrintOptions.PerformLayout()
        CType(Me.grdBarcodeCombinitions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdBarcodeSizes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.pbBarcodeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TabPgAssembly.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        CType(Me.grdAssembly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox17.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tabpgOpeningStock.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        CType(Me.grdOpeningStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOpeningShop.ResumeLayout(False)
        Me.pnlOpeningShop.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.TabPgAllProducts.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.GrdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
