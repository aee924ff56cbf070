<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductPurchaseHistory
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdPurchase = New Janus.Windows.GridEX.GridEX
        Me.chkProductDetail = New System.Windows.Forms.CheckBox
        Me.tabProductHistory = New System.Windows.Forms.TabControl
        Me.tabpgPurchase = New System.Windows.Forms.TabPage
        Me.pnlPurchase = New System.Windows.Forms.Panel
        Me.optCustomerSpecific = New System.Windows.Forms.RadioButton
        Me.optAllPurchases = New System.Windows.Forms.RadioButton
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.tabpgSales = New System.Windows.Forms.TabPage
        Me.pnlSales = New System.Windows.Forms.Panel
        Me.optCustomerSales = New System.Windows.Forms.RadioButton
        Me.optAllSales = New System.Windows.Forms.RadioButton
        Me.grdSales = New Janus.Windows.GridEX.GridEX
        Me.chkSalesProductDetail = New System.Windows.Forms.CheckBox
        Me.GridBarSales = New Zenbevel.uiCtrlGridBar
        Me.tabpgProduct = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSupplier = New System.Windows.Forms.TextBox
        Me.txtFactor = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtUnit = New System.Windows.Forms.TextBox
        Me.txtCreationDate = New System.Windows.Forms.TextBox
        Me.chkUserDefined = New System.Windows.Forms.CheckBox
        Me.chkNoBarcodePrint = New System.Windows.Forms.CheckBox
        Me.grpBoxInvLevel = New System.Windows.Forms.GroupBox
        Me.txtMaximum = New System.Windows.Forms.TextBox
        Me.lblMax = New System.Windows.Forms.Label
        Me.txtOptimal = New System.Windows.Forms.TextBox
        Me.lblOpt = New System.Windows.Forms.Label
        Me.txtMinimum = New System.Windows.Forms.TextBox
        Me.lblMin = New System.Windows.Forms.Label
        Me.lblTechnicalDetail = New System.Windows.Forms.Label
        Me.txtTechDetails = New System.Windows.Forms.TextBox
        Me.lblProductCreationDate = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.lblOpeningQty = New System.Windows.Forms.Label
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.lblPrice = New System.Windows.Forms.Label
        Me.txtAvgCost = New System.Windows.Forms.TextBox
        Me.lblAverageCost = New System.Windows.Forms.Label
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.grpInvoiceOptions = New System.Windows.Forms.GroupBox
        Me.txtVar3 = New System.Windows.Forms.TextBox
        Me.txtVar5 = New System.Windows.Forms.TextBox
        Me.txtVar4 = New System.Windows.Forms.TextBox
        Me.txtCalSeason = New System.Windows.Forms.TextBox
        Me.lblProductVariable3 = New System.Windows.Forms.Label
        Me.lblProductVariable5 = New System.Windows.Forms.Label
        Me.lblProductVariable4 = New System.Windows.Forms.Label
        Me.lblCalendarSeason = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtvar2 = New System.Windows.Forms.TextBox
        Me.txtvar1 = New System.Windows.Forms.TextBox
        Me.txtPGroup = New System.Windows.Forms.TextBox
        Me.txtSubCate = New System.Windows.Forms.TextBox
        Me.txtCategory = New System.Windows.Forms.TextBox
        Me.lblProductVariable2 = New System.Windows.Forms.Label
        Me.lblProductVariable1 = New System.Windows.Forms.Label
        Me.lblProductGroup = New System.Windows.Forms.Label
        Me.lblSubCategory = New System.Windows.Forms.Label
        Me.lblCategory = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblProductName = New System.Windows.Forms.Label
        Me.txtLineItem = New System.Windows.Forms.TextBox
        Me.lblLineItem = New System.Windows.Forms.Label
        Me.pnlAssortment = New System.Windows.Forms.Panel
        Me.txtSize = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtColor = New System.Windows.Forms.TextBox
        CType(Me.grdPurchase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProductHistory.SuspendLayout()
        Me.tabpgPurchase.SuspendLayout()
        Me.pnlPurchase.SuspendLayout()
        Me.tabpgSales.SuspendLayout()
        Me.pnlSales.SuspendLayout()
        CType(Me.grdSales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpgProduct.SuspendLayout()
        Me.grpBoxInvLevel.SuspendLayout()
        Me.grpInvoiceOptions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlAssortment.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdPurchase
        '
        Me.grdPurchase.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdPurchase.GroupByBoxVisible = False
        Me.grdPurchase.Location = New System.Drawing.Point(8, 70)
        Me.grdPurchase.Name = "grdPurchase"
        Me.grdPurchase.Size = New System.Drawing.Size(637, 276)
        Me.grdPurchase.TabIndex = 0
        '
        'chkProductDetail
        '
        Me.chkProductDetail.AutoSize = True
        Me.chkProductDetail.Location = New System.Drawing.Point(12, 10)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(93, 17)
        Me.chkProductDetail.TabIndex = 2
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'tabProductHistory
        '
        Me.tabProductHistory.Controls.Add(Me.tabpgPurchase)
        Me.tabProductHistory.Controls.Add(Me.tabpgSales)
        Me.tabProductHistory.Controls.Add(Me.tabpgProduct)
        Me.tabProductHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabProductHistory.Location = New System.Drawing.Point(0, 0)
        Me.tabProductHistory.Name = "tabProductHistory"
        Me.tabProductHistory.SelectedIndex = 0
        Me.tabProductHistory.Size = New System.Drawing.Size(661, 380)
        Me.tabProductHistory.TabIndex = 3
        '
        'tabpgPurchase
        '
        Me.tabpgPurchase.Controls.Add(Me.pnlPurchase)
        Me.tabpgPurchase.Controls.Add(Me.grdPurchase)
        Me.tabpgPurchase.Controls.Add(Me.UiCtrlGridBar1)
        Me.tabpgPurchase.Controls.Add(Me.chkProductDetail)
        Me.tabpgPurchase.Location = New System.Drawing.Point(4, 22)
        Me.tabpgPurchase.Name = "tabpgPurchase"
        Me.tabpgPurchase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpgPurchase.Size = New System.Drawing.Size(653, 354)
        Me.tabpgPurchase.TabIndex = 0
        Me.tabpgPurchase.Text = "Purchases"
        Me.tabpgPurchase.UseVisualStyleBackColor = True
        '
        'pnlPurchase
        '
        Me.pnlPurchase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPurchase.Controls.Add(Me.optCustomerSpecific)
        Me.pnlPurchase.Controls.Add(Me.optAllPurchases)
        Me.pnlPurchase.Location = New System.Drawing.Point(111, 6)
        Me.pnlPurchase.Name = "pnlPurchase"
        Me.pnlPurchase.Size = New System.Drawing.Size(234, 27)
        Me.pnlPurchase.TabIndex = 9
        '
        'optCustomerSpecific
        '
        Me.optCustomerSpecific.AutoSize = True
        Me.optCustomerSpecific.Location = New System.Drawing.Point(119, 5)
        Me.optCustomerSpecific.Name = "optCustomerSpecific"
        Me.optCustomerSpecific.Size = New System.Drawing.Size(104, 17)
        Me.optCustomerSpecific.TabIndex = 6
        Me.optCustomerSpecific.Text = "Supplier Specific"
        Me.optCustomerSpecific.UseVisualStyleBackColor = True
        '
        'optAllPurchases
        '
        Me.optAllPurchases.AutoSize = True
        Me.optAllPurchases.Checked = True
        Me.optAllPurchases.Location = New System.Drawing.Point(3, 5)
        Me.optAllPurchases.Name = "optAllPurchases"
        Me.optAllPurchases.Size = New System.Drawing.Size(89, 17)
        Me.optAllPurchases.TabIndex = 7
        Me.optAllPurchases.TabStop = True
        Me.optAllPurchases.Text = "All Purchases"
        Me.optAllPurchases.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 39)
        Me.UiCtrlGridBar1.MyGrid = Me.grdPurchase
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(639, 25)
        Me.UiCtrlGridBar1.TabIndex = 1
        '
        'tabpgSales
        '
        Me.tabpgSales.Controls.Add(Me.pnlSales)
        Me.tabpgSales.Controls.Add(Me.grdSales)
        Me.tabpgSales.Controls.Add(Me.chkSalesProductDetail)
        Me.tabpgSales.Controls.Add(Me.GridBarSales)
        Me.tabpgSales.Location = New System.Drawing.Point(4, 22)
        Me.tabpgSales.Name = "tabpgSales"
        Me.tabpgSales.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpgSales.Size = New System.Drawing.Size(653, 354)
        Me.tabpgSales.TabIndex = 1
        Me.tabpgSales.Text = "Sales"
        Me.tabpgSales.UseVisualStyleBackColor = True
        '
        'pnlSales
        '
        Me.pnlSales.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSales.Controls.Add(Me.optCustomerSales)
        Me.pnlSales.Controls.Add(Me.optAllSales)
        Me.pnlSales.Location = New System.Drawing.Point(111, 6)
        Me.pnlSales.Name = "pnlSales"
        Me.pnlSales.Size = New System.Drawing.Size(234, 27)
        Me.pnlSales.TabIndex = 8
        '
        'optCustomerSales
        '
        Me.optCustomerSales.AutoSize = True
        Me.optCustomerSales.Location = New System.Drawing.Point(119, 5)
        Me.optCustomerSales.Name = "optCustomerSales"
        Me.optCustomerSales.Size = New System.Drawing.Size(110, 17)
        Me.optCustomerSales.TabIndex = 6
        Me.optCustomerSales.Text = "Customer Specific"
        Me.optCustomerSales.UseVisualStyleBackColor = True
        '
        'optAllSales
        '
        Me.optAllSales.AutoSize = True
        Me.optAllSales.Checked = True
        Me.optAllSales.Location = New System.Drawing.Point(3, 5)
        Me.optAllSales.Name = "optAllSales"
        Me.optAllSales.Size = New System.Drawing.Size(65, 17)
        Me.optAllSales.TabIndex = 7
        Me.optAllSales.TabStop = True
        Me.optAllSales.Text = "All Sales"
        Me.optAllSales.UseVisualStyleBackColor = True
        '
        'grdSales
        '
        Me.grdSales.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdSales.GroupByBoxVisible = False
        Me.grdSales.Location = New System.Drawing.Point(8, 70)
        Me.grdSales.Name = "grdSales"
        Me.grdSales.Size = New System.Drawing.Size(637, 276)
        Me.grdSales.TabIndex = 3
        '
        'chkSalesProductDetail
        '
        Me.chkSalesProductDetail.AutoSize = True
        Me.chkSalesProductDetail.Location = New System.Drawing.Point(12, 10)
        Me.chkSalesProductDetail.Name = "chkSalesProductDetail"
        Me.chkSalesProductDetail.Size = New System.Drawing.Size(93, 17)
        Me.chkSalesProductDetail.TabIndex = 5
        Me.chkSalesProductDetail.Text = "Product Detail"
        Me.chkSalesProductDetail.UseVisualStyleBackColor = True
        '
        'GridBarSales
        '
        Me.GridBarSales.Location = New System.Drawing.Point(6, 39)
        Me.GridBarSales.MyGrid = Me.grdSales
        Me.GridBarSales.Name = "GridBarSales"
        Me.GridBarSales.Size = New System.Drawing.Size(639, 25)
        Me.GridBarSales.TabIndex = 4
        '
        'tabpgProduct
        '
        Me.tabpgProduct.Controls.Add(Me.Label5)
        Me.tabpgProduct.Controls.Add(Me.txtSupplier)
        Me.tabpgProduct.Controls.Add(Me.txtFactor)
        Me.tabpgProduct.Controls.Add(Me.Label4)
        Me.tabpgProduct.Controls.Add(Me.Label3)
        Me.tabpgProduct.Controls.Add(Me.txtUnit)
        Me.tabpgProduct.Controls.Add(Me.txtCreationDate)
        Me.tabpgProduct.Controls.Add(Me.chkUserDefined)
        Me.tabpgProduct.Controls.Add(Me.chkNoBarcodePrint)
        Me.tabpgProduct.Controls.Add(Me.grpBoxInvLevel)
        Me.tabpgProduct.Controls.Add(Me.lblTechnicalDetail)
        Me.tabpgProduct.Controls.Add(Me.txtTechDetails)
        Me.tabpgProduct.Controls.Add(Me.lblProductCreationDate)
        Me.tabpgProduct.Controls.Add(Me.txtQty)
        Me.tabpgProduct.Controls.Add(Me.lblOpeningQty)
        Me.tabpgProduct.Controls.Add(Me.txtPrice)
        Me.tabpgProduct.Controls.Add(Me.lblPrice)
        Me.tabpgProduct.Controls.Add(Me.txtAvgCost)
        Me.tabpgProduct.Controls.Add(Me.lblAverageCost)
        Me.tabpgProduct.Controls.Add(Me.lblProductCode)
        Me.tabpgProduct.Controls.Add(Me.txtCode)
        Me.tabpgProduct.Controls.Add(Me.grpInvoiceOptions)
        Me.tabpgProduct.Controls.Add(Me.GroupBox1)
        Me.tabpgProduct.Controls.Add(Me.txtName)
        Me.tabpgProduct.Controls.Add(Me.lblProductName)
        Me.tabpgProduct.Controls.Add(Me.txtLineItem)
        Me.tabpgProduct.Controls.Add(Me.lblLineItem)
        Me.tabpgProduct.Controls.Add(Me.pnlAssortment)
        Me.tabpgProduct.Location = New System.Drawing.Point(4, 22)
        Me.tabpgProduct.Name = "tabpgProduct"
        Me.tabpgProduct.Size = New System.Drawing.Size(653, 354)
        Me.tabpgProduct.TabIndex = 2
        Me.tabpgProduct.Text = "Product Information"
        Me.tabpgProduct.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(288, 300)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 16)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Supplier"
        '
        'txtSupplier
        '
        Me.txtSupplier.Location = New System.Drawing.Point(401, 298)
        Me.txtSupplier.MaxLength = 250
        Me.txtSupplier.Name = "txtSupplier"
        Me.txtSupplier.Size = New System.Drawing.Size(234, 20)
        Me.txtSupplier.TabIndex = 35
        Me.txtSupplier.Tag = ""
        '
        'txtFactor
        '
        Me.txtFactor.Location = New System.Drawing.Point(554, 242)
        Me.txtFactor.MaxLength = 8
        Me.txtFactor.Name = "txtFactor"
        Me.txtFactor.Size = New System.Drawing.Size(81, 20)
        Me.txtFactor.TabIndex = 34
        Me.txtFactor.Tag = ""
        Me.txtFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(451, 245)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Conversion Factor"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(288, 242)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 16)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Unit"
        '
        'txtUnit
        '
        Me.txtUnit.Location = New System.Drawing.Point(336, 242)
        Me.txtUnit.MaxLength = 250
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(109, 20)
        Me.txtUnit.TabIndex = 31
        Me.txtUnit.Tag = ""
        '
        'txtCreationDate
        '
        Me.txtCreationDate.Location = New System.Drawing.Point(401, 6)
        Me.txtCreationDate.MaxLength = 8
        Me.txtCreationDate.Name = "txtCreationDate"
        Me.txtCreationDate.Size = New System.Drawing.Size(120, 20)
        Me.txtCreationDate.TabIndex = 30
        Me.txtCreationDate.Tag = ""
        Me.txtCreationDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkUserDefined
        '
        Me.chkUserDefined.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUserDefined.Location = New System.Drawing.Point(506, 274)
        Me.chkUserDefined.Name = "chkUserDefined"
        Me.chkUserDefined.Size = New System.Drawing.Size(129, 17)
        Me.chkUserDefined.TabIndex = 4
        Me.chkUserDefined.Text = "User Defined"
        Me.chkUserDefined.UseVisualStyleBackColor = True
        '
        'chkNoBarcodePrint
        '
        Me.chkNoBarcodePrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoBarcodePrint.Location = New System.Drawing.Point(288, 274)
        Me.chkNoBarcodePrint.Name = "chkNoBarcodePrint"
        Me.chkNoBarcodePrint.Size = New System.Drawing.Size(129, 17)
        Me.chkNoBarcodePrint.TabIndex = 4
        Me.chkNoBarcodePrint.Text = "No Barcode Print"
        Me.chkNoBarcodePrint.UseVisualStyleBackColor = True
        '
        'grpBoxInvLevel
        '
        Me.grpBoxInvLevel.Controls.Add(Me.txtMaximum)
        Me.grpBoxInvLevel.Controls.Add(Me.lblMax)
        Me.grpBoxInvLevel.Controls.Add(Me.txtOptimal)
        Me.grpBoxInvLevel.Controls.Add(Me.lblOpt)
        Me.grpBoxInvLevel.Controls.Add(Me.txtMinimum)
        Me.grpBoxInvLevel.Controls.Add(Me.lblMin)
        Me.grpBoxInvLevel.Location = New System.Drawing.Point(290, 161)
        Me.grpBoxInvLevel.Name = "grpBoxInvLevel"
        Me.grpBoxInvLevel.Size = New System.Drawing.Size(355, 75)
        Me.grpBoxInvLevel.TabIndex = 25
        Me.grpBoxInvLevel.TabStop = False
        Me.grpBoxInvLevel.Text = "Inventory Level"
        '
        'txtMaximum
        '
        Me.txtMaximum.Location = New System.Drawing.Point(238, 44)
        Me.txtMaximum.MaxLength = 250
        Me.txtMaximum.Name = "txtMaximum"
        Me.txtMaximum.Size = New System.Drawing.Size(107, 20)
        Me.txtMaximum.TabIndex = 43
        Me.txtMaximum.Tag = ""
        Me.txtMaximum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(238, 22)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(107, 15)
        Me.lblMax.TabIndex = 42
        Me.lblMax.Text = "Maximum"
        '
        'txtOptimal
        '
        Me.txtOptimal.Location = New System.Drawing.Point(125, 44)
        Me.txtOptimal.MaxLength = 250
        Me.txtOptimal.Name = "txtOptimal"
        Me.txtOptimal.Size = New System.Drawing.Size(107, 20)
        Me.txtOptimal.TabIndex = 41
        Me.txtOptimal.Tag = ""
        Me.txtOptimal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOpt
        '
        Me.lblOpt.Location = New System.Drawing.Point(122, 22)
        Me.lblOpt.Name = "lblOpt"
        Me.lblOpt.Size = New System.Drawing.Size(107, 15)
        Me.lblOpt.TabIndex = 40
        Me.lblOpt.Text = "Optimal"
        '
        'txtMinimum
        '
        Me.txtMinimum.Location = New System.Drawing.Point(12, 44)
        Me.txtMinimum.MaxLength = 250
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
        'lblTechnicalDetail
        '
        Me.lblTechnicalDetail.Location = New System.Drawing.Point(295, 106)
        Me.lblTechnicalDetail.Name = "lblTechnicalDetail"
        Me.lblTechnicalDetail.Size = New System.Drawing.Size(100, 15)
        Me.lblTechnicalDetail.TabIndex = 23
        Me.lblTechnicalDetail.Text = "Technical Detail"
        '
        'txtTechDetails
        '
        Me.txtTechDetails.Location = New System.Drawing.Point(401, 106)
        Me.txtTechDetails.MaxLength = 250
        Me.txtTechDetails.Multiline = True
        Me.txtTechDetails.Name = "txtTechDetails"
        Me.txtTechDetails.Size = New System.Drawing.Size(244, 49)
        Me.txtTechDetails.TabIndex = 24
        Me.txtTechDetails.Tag = ""
        '
        'lblProductCreationDate
        '
        Me.lblProductCreationDate.Location = New System.Drawing.Point(296, 8)
        Me.lblProductCreationDate.Name = "lblProductCreationDate"
        Me.lblProductCreationDate.Size = New System.Drawing.Size(100, 15)
        Me.lblProductCreationDate.TabIndex = 22
        Me.lblProductCreationDate.Text = "Creation Date"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(401, 80)
        Me.txtQty.MaxLength = 9
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(120, 20)
        Me.txtQty.TabIndex = 21
        Me.txtQty.Tag = ""
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOpeningQty
        '
        Me.lblOpeningQty.Location = New System.Drawing.Point(299, 83)
        Me.lblOpeningQty.Name = "lblOpeningQty"
        Me.lblOpeningQty.Size = New System.Drawing.Size(100, 15)
        Me.lblOpeningQty.TabIndex = 20
        Me.lblOpeningQty.Text = "Inventory"
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(401, 56)
        Me.txtPrice.MaxLength = 9
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(120, 20)
        Me.txtPrice.TabIndex = 19
        Me.txtPrice.Tag = ""
        Me.txtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrice
        '
        Me.lblPrice.Location = New System.Drawing.Point(299, 59)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(100, 15)
        Me.lblPrice.TabIndex = 18
        Me.lblPrice.Text = "Price"
        '
        'txtAvgCost
        '
        Me.txtAvgCost.Location = New System.Drawing.Point(401, 32)
        Me.txtAvgCost.MaxLength = 8
        Me.txtAvgCost.Name = "txtAvgCost"
        Me.txtAvgCost.Size = New System.Drawing.Size(120, 20)
        Me.txtAvgCost.TabIndex = 15
        Me.txtAvgCost.Tag = ""
        Me.txtAvgCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAverageCost
        '
        Me.lblAverageCost.Location = New System.Drawing.Point(298, 34)
        Me.lblAverageCost.Name = "lblAverageCost"
        Me.lblAverageCost.Size = New System.Drawing.Size(100, 15)
        Me.lblAverageCost.TabIndex = 14
        Me.lblAverageCost.Text = "Average Cost"
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(5, 32)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(100, 15)
        Me.lblProductCode.TabIndex = 13
        Me.lblProductCode.Text = "Product Code"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(111, 32)
        Me.txtCode.MaxLength = 250
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(137, 20)
        Me.txtCode.TabIndex = 12
        Me.txtCode.Tag = ""
        '
        'grpInvoiceOptions
        '
        Me.grpInvoiceOptions.BackColor = System.Drawing.SystemColors.Control
        Me.grpInvoiceOptions.Controls.Add(Me.txtVar3)
        Me.grpInvoiceOptions.Controls.Add(Me.txtVar5)
        Me.grpInvoiceOptions.Controls.Add(Me.txtVar4)
        Me.grpInvoiceOptions.Controls.Add(Me.txtCalSeason)
        Me.grpInvoiceOptions.Controls.Add(Me.lblProductVariable3)
        Me.grpInvoiceOptions.Controls.Add(Me.lblProductVariable5)
        Me.grpInvoiceOptions.Controls.Add(Me.lblProductVariable4)
        Me.grpInvoiceOptions.Controls.Add(Me.lblCalendarSeason)
        Me.grpInvoiceOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoiceOptions.Location = New System.Drawing.Point(6, 231)
        Me.grpInvoiceOptions.Name = "grpInvoiceOptions"
        Me.grpInvoiceOptions.Size = New System.Drawing.Size(276, 120)
        Me.grpInvoiceOptions.TabIndex = 4
        Me.grpInvoiceOptions.TabStop = False
        Me.grpInvoiceOptions.Text = "Product Based"
        '
        'txtVar3
        '
        Me.txtVar3.Location = New System.Drawing.Point(105, 92)
        Me.txtVar3.MaxLength = 250
        Me.txtVar3.Name = "txtVar3"
        Me.txtVar3.Size = New System.Drawing.Size(165, 20)
        Me.txtVar3.TabIndex = 22
        Me.txtVar3.Tag = ""
        '
        'txtVar5
        '
        Me.txtVar5.Location = New System.Drawing.Point(105, 67)
        Me.txtVar5.MaxLength = 250
        Me.txtVar5.Name = "txtVar5"
        Me.txtVar5.Size = New System.Drawing.Size(165, 20)
        Me.txtVar5.TabIndex = 21
        Me.txtVar5.Tag = ""
        '
        'txtVar4
        '
        Me.txtVar4.Location = New System.Drawing.Point(105, 41)
        Me.txtVar4.MaxLength = 250
        Me.txtVar4.Name = "txtVar4"
        Me.txtVar4.Size = New System.Drawing.Size(165, 20)
        Me.txtVar4.TabIndex = 20
        Me.txtVar4.Tag = ""
        '
        'txtCalSeason
        '
        Me.txtCalSeason.Location = New System.Drawing.Point(105, 15)
        Me.txtCalSeason.MaxLength = 250
        Me.txtCalSeason.Name = "txtCalSeason"
        Me.txtCalSeason.Size = New System.Drawing.Size(165, 20)
        Me.txtCalSeason.TabIndex = 19
        Me.txtCalSeason.Tag = ""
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
        'lblProductVariable5
        '
        Me.lblProductVariable5.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable5.Location = New System.Drawing.Point(7, 70)
        Me.lblProductVariable5.Name = "lblProductVariable5"
        Me.lblProductVariable5.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable5.TabIndex = 6
        Me.lblProductVariable5.Text = "Product Variable 5"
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
        'lblCalendarSeason
        '
        Me.lblCalendarSeason.Location = New System.Drawing.Point(7, 20)
        Me.lblCalendarSeason.Name = "lblCalendarSeason"
        Me.lblCalendarSeason.Size = New System.Drawing.Size(100, 15)
        Me.lblCalendarSeason.TabIndex = 0
        Me.lblCalendarSeason.Text = "Cal. Season"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtvar2)
        Me.GroupBox1.Controls.Add(Me.txtvar1)
        Me.GroupBox1.Controls.Add(Me.txtPGroup)
        Me.GroupBox1.Controls.Add(Me.txtSubCate)
        Me.GroupBox1.Controls.Add(Me.txtCategory)
        Me.GroupBox1.Controls.Add(Me.lblProductVariable2)
        Me.GroupBox1.Controls.Add(Me.lblProductVariable1)
        Me.GroupBox1.Controls.Add(Me.lblProductGroup)
        Me.GroupBox1.Controls.Add(Me.lblSubCategory)
        Me.GroupBox1.Controls.Add(Me.lblCategory)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 84)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(276, 141)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Line Item Based"
        '
        'txtvar2
        '
        Me.txtvar2.Location = New System.Drawing.Point(103, 116)
        Me.txtvar2.MaxLength = 250
        Me.txtvar2.Name = "txtvar2"
        Me.txtvar2.Size = New System.Drawing.Size(167, 20)
        Me.txtvar2.TabIndex = 18
        Me.txtvar2.Tag = ""
        '
        'txtvar1
        '
        Me.txtvar1.Location = New System.Drawing.Point(103, 90)
        Me.txtvar1.MaxLength = 250
        Me.txtvar1.Name = "txtvar1"
        Me.txtvar1.Size = New System.Drawing.Size(167, 20)
        Me.txtvar1.TabIndex = 17
        Me.txtvar1.Tag = ""
        '
        'txtPGroup
        '
        Me.txtPGroup.Location = New System.Drawing.Point(103, 64)
        Me.txtPGroup.MaxLength = 250
        Me.txtPGroup.Name = "txtPGroup"
        Me.txtPGroup.Size = New System.Drawing.Size(167, 20)
        Me.txtPGroup.TabIndex = 16
        Me.txtPGroup.Tag = ""
        '
        'txtSubCate
        '
        Me.txtSubCate.Location = New System.Drawing.Point(103, 38)
        Me.txtSubCate.MaxLength = 250
        Me.txtSubCate.Name = "txtSubCate"
        Me.txtSubCate.Size = New System.Drawing.Size(167, 20)
        Me.txtSubCate.TabIndex = 15
        Me.txtSubCate.Tag = ""
        '
        'txtCategory
        '
        Me.txtCategory.Location = New System.Drawing.Point(103, 12)
        Me.txtCategory.MaxLength = 250
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(167, 20)
        Me.txtCategory.TabIndex = 14
        Me.txtCategory.Tag = ""
        '
        'lblProductVariable2
        '
        Me.lblProductVariable2.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable2.Location = New System.Drawing.Point(7, 117)
        Me.lblProductVariable2.Name = "lblProductVariable2"
        Me.lblProductVariable2.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable2.TabIndex = 12
        Me.lblProductVariable2.Text = "Product Variable 2"
        '
        'lblProductVariable1
        '
        Me.lblProductVariable1.ForeColor = System.Drawing.Color.Brown
        Me.lblProductVariable1.Location = New System.Drawing.Point(7, 91)
        Me.lblProductVariable1.Name = "lblProductVariable1"
        Me.lblProductVariable1.Size = New System.Drawing.Size(100, 15)
        Me.lblProductVariable1.TabIndex = 9
        Me.lblProductVariable1.Text = "Product Variable 1"
        '
        'lblProductGroup
        '
        Me.lblProductGroup.Location = New System.Drawing.Point(7, 66)
        Me.lblProductGroup.Name = "lblProductGroup"
        Me.lblProductGroup.Size = New System.Drawing.Size(100, 15)
        Me.lblProductGroup.TabIndex = 6
        Me.lblProductGroup.Text = "Product Group"
        '
        'lblSubCategory
        '
        Me.lblSubCategory.Location = New System.Drawing.Point(7, 41)
        Me.lblSubCategory.Name = "lblSubCategory"
        Me.lblSubCategory.Size = New System.Drawing.Size(100, 15)
        Me.lblSubCategory.TabIndex = 3
        Me.lblSubCategory.Text = "Sub Category"
        '
        'lblCategory
        '
        Me.lblCategory.Location = New System.Drawing.Point(7, 17)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(100, 15)
        Me.lblCategory.TabIndex = 0
        Me.lblCategory.Text = "Category"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(111, 58)
        Me.txtName.MaxLength = 250
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(173, 20)
        Me.txtName.TabIndex = 9
        Me.txtName.Tag = ""
        '
        'lblProductName
        '
        Me.lblProductName.Location = New System.Drawing.Point(5, 61)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(100, 15)
        Me.lblProductName.TabIndex = 8
        Me.lblProductName.Text = "Product Name"
        '
        'txtLineItem
        '
        Me.txtLineItem.Location = New System.Drawing.Point(111, 6)
        Me.txtLineItem.MaxLength = 250
        Me.txtLineItem.Name = "txtLineItem"
        Me.txtLineItem.Size = New System.Drawing.Size(137, 20)
        Me.txtLineItem.TabIndex = 6
        Me.txtLineItem.Tag = ""
        '
        'lblLineItem
        '
        Me.lblLineItem.Location = New System.Drawing.Point(3, 9)
        Me.lblLineItem.Name = "lblLineItem"
        Me.lblLineItem.Size = New System.Drawing.Size(100, 15)
        Me.lblLineItem.TabIndex = 4
        Me.lblLineItem.Text = "Line Item"
        '
        'pnlAssortment
        '
        Me.pnlAssortment.Controls.Add(Me.txtSize)
        Me.pnlAssortment.Controls.Add(Me.Label1)
        Me.pnlAssortment.Controls.Add(Me.Label2)
        Me.pnlAssortment.Controls.Add(Me.txtColor)
        Me.pnlAssortment.Location = New System.Drawing.Point(286, 322)
        Me.pnlAssortment.Name = "pnlAssortment"
        Me.pnlAssortment.Size = New System.Drawing.Size(355, 27)
        Me.pnlAssortment.TabIndex = 37
        '
        'txtSize
        '
        Me.txtSize.Location = New System.Drawing.Point(50, 4)
        Me.txtSize.MaxLength = 250
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(109, 20)
        Me.txtSize.TabIndex = 26
        Me.txtSize.Tag = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 16)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Size"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(165, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Color"
        '
        'txtColor
        '
        Me.txtColor.Location = New System.Drawing.Point(225, 4)
        Me.txtColor.MaxLength = 250
        Me.txtColor.Name = "txtColor"
        Me.txtColor.Size = New System.Drawing.Size(124, 20)
        Me.txtColor.TabIndex = 28
        Me.txtColor.Tag = ""
        '
        'frmProductPurchaseHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 380)
        Me.Controls.Add(Me.tabProductHistory)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductPurchaseHistory"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Purchase/Sale History"
        CType(Me.grdPurchase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProductHistory.ResumeLayout(False)
        Me.tabpgPurchase.ResumeLayout(False)
        Me.tabpgPurchase.PerformLayout()
        Me.pnlPurchase.ResumeLayout(False)
        Me.pnlPurchase.PerformLayout()
        Me.tabpgSales.ResumeLayout(False)
        Me.tabpgSales.PerformLayout()
        Me.pnlSales.ResumeLayout(False)
        Me.pnlSales.PerformLayout()
        CType(Me.grdSales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpgProduct.ResumeLayout(False)
        Me.tabpgProduct.PerformLayout()
        Me.grpBoxInvLevel.ResumeLayout(False)
        Me.grpBoxInvLevel.PerformLayout()
        Me.grpInvoiceOptions.ResumeLayout(False)
        Me.grpInvoiceOptions.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlAssortment.ResumeLayout(False)
        Me.pnlAssortment.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdPurchase As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents tabProductHistory As System.Windows.Forms.TabControl
    Friend WithEvents tabpgPurchase As System.Windows.Forms.TabPage
    Friend WithEvents tabpgSales As System.Windows.Forms.TabPage
    Friend WithEvents tabpgProduct As System.Windows.Forms.TabPage
    Friend WithEvents grdSales As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridBarSales As uiCtrlGridBar
    Friend WithEvents chkSalesProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents lblLineItem As System.Windows.Forms.Label
    Friend WithEvents txtLineItem As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProductVariable2 As System.Windows.Forms.Label
    Friend WithEvents lblProductVariable1 As System.Windows.Forms.Label
    Friend WithEvents lblProductGroup As System.Windows.Forms.Label
    Friend WithEvents lblSubCategory As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents grpInvoiceOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lblProductVariable3 As System.Windows.Forms.Label
    Friend WithEvents lblProductVariable5 As System.Windows.Forms.Label
    Friend WithEvents lblProductVariable4 As System.Windows.Forms.Label
    Friend WithEvents lblCalendarSeason As System.Windows.Forms.Label
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents txtVar5 As System.Windows.Forms.TextBox
    Friend WithEvents txtVar4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCalSeason As System.Windows.Forms.TextBox
    Friend WithEvents txtvar2 As System.Windows.Forms.TextBox
    Friend WithEvents txtvar1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPGroup As System.Windows.Forms.TextBox
    Friend WithEvents txtSubCate As System.Windows.Forms.TextBox
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents txtVar3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAvgCost As System.Windows.Forms.TextBox
    Friend WithEvents lblAverageCost As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents lblOpeningQty As System.Windows.Forms.Label
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblProductCreationDate As System.Windows.Forms.Label
    Friend WithEvents lblTechnicalDetail As System.Windows.Forms.Label
    Friend WithEvents txtTechDetails As System.Windows.Forms.TextBox
    Friend WithEvents grpBoxInvLevel As System.Windows.Forms.GroupBox
    Friend WithEvents txtMaximum As System.Windows.Forms.TextBox
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents txtOptimal As System.Windows.Forms.TextBox
    Friend WithEvents lblOpt As System.Windows.Forms.Label
    Friend WithEvents txtMinimum As System.Windows.Forms.TextBox
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents chkNoBarcodePrint As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserDefined As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtColor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents txtCreationDate As System.Windows.Forms.TextBox
    Friend WithEvents txtFactor As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSupplier As System.Windows.Forms.TextBox
    Friend WithEvents pnlAssortment As System.Windows.Forms.Panel
    Friend WithEvents optAllSales As System.Windows.Forms.RadioButton
    Friend WithEvents optCustomerSales As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSales As System.Windows.Forms.Panel
    Friend WithEvents pnlPurchase As System.Windows.Forms.Panel
    Friend WithEvents optCustomerSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents optAllPurchases As System.Windows.Forms.RadioButton
End Class
