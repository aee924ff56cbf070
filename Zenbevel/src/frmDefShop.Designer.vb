Partial Class frmDefShop
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabShop = New System.Windows.Forms.TabControl()
        Me.TabPgShop = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkDiscountTAGPrice = New System.Windows.Forms.CheckBox()
        Me.chkSubtractMarketingDiscount = New System.Windows.Forms.CheckBox()
        Me.chkSubtractAdjustmentDiscount = New System.Windows.Forms.CheckBox()
        Me.chkSubtractCustomerDiscount = New System.Windows.Forms.CheckBox()
        Me.chkSubtractUnitDiscount = New System.Windows.Forms.CheckBox()
        Me.ddlPriceIncludesVAT = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtVATPercentage = New System.Windows.Forms.TextBox()
        Me.uichkShopBasedVAT = New System.Windows.Forms.CheckBox()
        Me.lblVatperc = New System.Windows.Forms.Label()
        Me.chkIntegratedWithGL = New System.Windows.Forms.CheckBox()
        Me.grpMemberShopPrefix = New System.Windows.Forms.GroupBox()
        Me.lblMemberShopPrefix = New System.Windows.Forms.Label()
        Me.txtShopMembershipCode = New System.Windows.Forms.TextBox()
        Me.grpOwnership = New System.Windows.Forms.GroupBox()
        Me.optFranchised = New System.Windows.Forms.RadioButton()
        Me.optCompanyOwned = New System.Windows.Forms.RadioButton()
        Me.grpMisc = New System.Windows.Forms.GroupBox()
        Me.grp_CustomerDisplay = New System.Windows.Forms.GroupBox()
        Me.txt_Poldisplay1 = New System.Windows.Forms.TextBox()
        Me.lbl_Poldisplay = New System.Windows.Forms.Label()
        Me.txtGLPhyAuditExpense = New Zenbevel.uiCtrlGLAccount()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPhyAuditExpAc = New System.Windows.Forms.Label()
        Me.chkAllowShopAutoClosing = New System.Windows.Forms.CheckBox()
        Me.chkEnableMemberCardSecurity = New System.Windows.Forms.CheckBox()
        Me.chkAllowWholeSales = New System.Windows.Forms.CheckBox()
        Me.chkNewItemInSTR = New System.Windows.Forms.CheckBox()
        Me.chkPhyAuditImplementation = New System.Windows.Forms.CheckBox()
        Me.grpGLAccounts = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGLShop = New System.Windows.Forms.TextBox()
        Me.txtGLCrCardReceived = New Zenbevel.uiCtrlGLAccount()
        Me.txtGLCOGS = New Zenbevel.uiCtrlGLAccount()
        Me.txtGLCashInHand = New Zenbevel.uiCtrlGLAccount()
        Me.txtGLExpense = New Zenbevel.uiCtrlGLAccount()
        Me.txtGLSale = New Zenbevel.uiCtrlGLAccount()
        Me.lblGLShopAc = New System.Windows.Forms.Label()
        Me.lblCRCardRecvAc = New System.Windows.Forms.Label()
        Me.lblGLCOGSAc = New System.Windows.Forms.Label()
        Me.lblCashInHandAc = New System.Windows.Forms.Label()
        Me.lblGLExpAc = New System.Windows.Forms.Label()
        Me.lblGLSaleAc = New System.Windows.Forms.Label()
        Me.grpInvoiceOptions = New System.Windows.Forms.GroupBox()
        Me.btnMakeShopNRepl = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkSaleTaxApplicable = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMins = New System.Windows.Forms.NumericUpDown()
        Me.chkPrintNTNNo = New System.Windows.Forms.CheckBox()
        Me.chkPrintSTNNo = New System.Windows.Forms.CheckBox()
        Me.lblIncomeTaxRate = New System.Windows.Forms.Label()
        Me.txtITPercentage = New System.Windows.Forms.TextBox()
        Me.lblSaleTaxRate = New System.Windows.Forms.Label()
        Me.lblNTNNo = New System.Windows.Forms.Label()
        Me.txtSTPercentage = New System.Windows.Forms.TextBox()
        Me.txtNTNNo = New System.Windows.Forms.TextBox()
        Me.txtSTNNo = New System.Windows.Forms.TextBox()
        Me.lblSaleTaxNo = New System.Windows.Forms.Label()
        Me.grpShopDefinition = New System.Windows.Forms.GroupBox()
        Me.lblPhone1 = New System.Windows.Forms.Label()
        Me.lblOpeningDate = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblPhone2 = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblClosingDate = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblPriority = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtShopComments = New System.Windows.Forms.TextBox()
        Me.txtShopPhone2 = New System.Windows.Forms.TextBox()
        Me.txtShopPhone1 = New System.Windows.Forms.TextBox()
        Me.txtShopEmail = New System.Windows.Forms.TextBox()
        Me.dtpShopClosingDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpShopOpeningDate = New System.Windows.Forms.DateTimePicker()
        Me.ddlShopType = New System.Windows.Forms.ComboBox()
        Me.ddlShopGroup = New System.Windows.Forms.ComboBox()
        Me.ddlShopPriority = New System.Windows.Forms.ComboBox()
        Me.ddlShopCity = New System.Windows.Forms.ComboBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblSortOrder = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtShopSortOrder = New System.Windows.Forms.TextBox()
        Me.txtShopCode = New System.Windows.Forms.TextBox()
        Me.txtShopName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.TabPgShopEmployees = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.grdShopEmployees = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblEmployeeEndDate = New System.Windows.Forms.Label()
        Me.lblEmployeeStartDate = New System.Windows.Forms.Label()
        Me.chkSetAsSalesPerson = New System.Windows.Forms.CheckBox()
        Me.dtpEmployeeEndDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpEmployeeStartDate = New System.Windows.Forms.DateTimePicker()
        Me.txtEmployeeSalary = New System.Windows.Forms.TextBox()
        Me.cmbUser = New System.Windows.Forms.ComboBox()
        Me.ddlEmployeeType = New System.Windows.Forms.ComboBox()
        Me.lblShopInfo1 = New System.Windows.Forms.Label()
        Me.lblEmployeeSalary = New System.Windows.Forms.Label()
        Me.lblEmployeeCode = New System.Windows.Forms.Label()
        Me.lblEmployeeName = New System.Windows.Forms.Label()
        Me.txtShopEmployeeCode = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtShopEmployeeName = New System.Windows.Forms.TextBox()
        Me.lblEmployeeType = New System.Windows.Forms.Label()
        Me.TabPgShopAccounts = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.grdShopAccounts = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar()
        Me.lblShopInfo2 = New System.Windows.Forms.Label()
        Me.TabPgFranchiseDiscount = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chkShowHistory = New System.Windows.Forms.CheckBox()
        Me.grdFranchiseDiscounts = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar4 = New Zenbevel.uiCtrlGridBar()
        Me.lblShopInfo3 = New System.Windows.Forms.Label()
        Me.TabPgShopCreditCard = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.grdShopCreditCards = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar5 = New Zenbevel.uiCtrlGridBar()
        Me.lblShopInfo4 = New System.Windows.Forms.Label()
        Me.TabPgShopLineItems = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdShopLineItms = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar6 = New Zenbevel.uiCtrlGridBar()
        Me.lblShopInfo6 = New System.Windows.Forms.Label()
        Me.TabPgAllShopList = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GrdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.lblShopInfo5 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.pnlButtonBar = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lvlPriod = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSTRate = New System.Windows.Forms.Label()
        Me.chkSaleTax = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.opttemp = New System.Windows.Forms.RadioButton()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.txt_Poldisplay2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabShop.SuspendLayout()
        Me.TabPgShop.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpMemberShopPrefix.SuspendLayout()
        Me.grpOwnership.SuspendLayout()
        Me.grpMisc.SuspendLayout()
        Me.grp_CustomerDisplay.SuspendLayout()
        Me.grpGLAccounts.SuspendLayout()
        Me.grpInvoiceOptions.SuspendLayout()
        CType(Me.txtMins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShopDefinition.SuspendLayout()
        Me.TabPgShopEmployees.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.grdShopEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.TabPgShopAccounts.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.grdShopAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgFranchiseDiscount.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.grdFranchiseDiscounts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgShopCreditCard.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.grdShopCreditCards, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgShopLineItems.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdShopLineItms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgAllShopList.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.GrdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabShop
        '
        Me.TabShop.Controls.Add(Me.TabPgShop)
        Me.TabShop.Controls.Add(Me.TabPgShopEmployees)
        Me.TabShop.Controls.Add(Me.TabPgShopAccounts)
        Me.TabShop.Controls.Add(Me.TabPgFranchiseDiscount)
        Me.TabShop.Controls.Add(Me.TabPgShopCreditCard)
        Me.TabShop.Controls.Add(Me.TabPgShopLineItems)
        Me.TabShop.Controls.Add(Me.TabPgAllShopList)
        Me.TabShop.Location = New System.Drawing.Point(0, 0)
        Me.TabShop.Margin = New System.Windows.Forms.Padding(0)
        Me.TabShop.Name = "TabShop"
        Me.TabShop.Padding = New System.Drawing.Point(0, 0)
        Me.TabShop.SelectedIndex = 0
        Me.TabShop.Size = New System.Drawing.Size(1028, 553)
        Me.TabShop.TabIndex = 1
        '
        'TabPgShop
        '
        Me.TabPgShop.Controls.Add(Me.GroupBox2)
        Me.TabPgShop.Controls.Add(Me.chkIntegratedWithGL)
        Me.TabPgShop.Controls.Add(Me.grpMemberShopPrefix)
        Me.TabPgShop.Controls.Add(Me.grpOwnership)
        Me.TabPgShop.Controls.Add(Me.grpMisc)
        Me.TabPgShop.Controls.Add(Me.grpGLAccounts)
        Me.TabPgShop.Controls.Add(Me.Label2)
        Me.TabPgShop.Controls.Add(Me.grpInvoiceOptions)
        Me.TabPgShop.Controls.Add(Me.grpShopDefinition)
        Me.TabPgShop.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShop.Name = "TabPgShop"
        Me.TabPgShop.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgShop.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgShop.TabIndex = 0
        Me.TabPgShop.Text = "Shop Definition"
        Me.TabPgShop.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkDiscountTAGPrice)
        Me.GroupBox2.Controls.Add(Me.chkSubtractMarketingDiscount)
        Me.GroupBox2.Controls.Add(Me.chkSubtractAdjustmentDiscount)
        Me.GroupBox2.Controls.Add(Me.chkSubtractCustomerDiscount)
        Me.GroupBox2.Controls.Add(Me.chkSubtractUnitDiscount)
        Me.GroupBox2.Controls.Add(Me.ddlPriceIncludesVAT)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(515, 192)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(494, 129)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'chkDiscountTAGPrice
        '
        Me.chkDiscountTAGPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDiscountTAGPrice.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDiscountTAGPrice.Location = New System.Drawing.Point(266, 106)
        Me.chkDiscountTAGPrice.Name = "chkDiscountTAGPrice"
        Me.chkDiscountTAGPrice.Size = New System.Drawing.Size(216, 17)
        Me.chkDiscountTAGPrice.TabIndex = 29
        Me.chkDiscountTAGPrice.Text = "Discount from TAG Price"
        Me.chkDiscountTAGPrice.UseVisualStyleBackColor = True
        '
        'chkSubtractMarketingDiscount
        '
        Me.chkSubtractMarketingDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubtractMarketingDiscount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubtractMarketingDiscount.Location = New System.Drawing.Point(266, 82)
        Me.chkSubtractMarketingDiscount.Name = "chkSubtractMarketingDiscount"
        Me.chkSubtractMarketingDiscount.Size = New System.Drawing.Size(216, 17)
        Me.chkSubtractMarketingDiscount.TabIndex = 28
        Me.chkSubtractMarketingDiscount.Text = "Subtract Marketing Discount"
        Me.chkSubtractMarketingDiscount.UseVisualStyleBackColor = True
        '
        'chkSubtractAdjustmentDiscount
        '
        Me.chkSubtractAdjustmentDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubtractAdjustmentDiscount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubtractAdjustmentDiscount.Location = New System.Drawing.Point(10, 105)
        Me.chkSubtractAdjustmentDiscount.Name = "chkSubtractAdjustmentDiscount"
        Me.chkSubtractAdjustmentDiscount.Size = New System.Drawing.Size(245, 17)
        Me.chkSubtractAdjustmentDiscount.TabIndex = 27
        Me.chkSubtractAdjustmentDiscount.Text = "Subtract Adjustment Discount"
        Me.chkSubtractAdjustmentDiscount.UseVisualStyleBackColor = True
        '
        'chkSubtractCustomerDiscount
        '
        Me.chkSubtractCustomerDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubtractCustomerDiscount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubtractCustomerDiscount.Location = New System.Drawing.Point(266, 52)
        Me.chkSubtractCustomerDiscount.Name = "chkSubtractCustomerDiscount"
        Me.chkSubtractCustomerDiscount.Size = New System.Drawing.Size(216, 17)
        Me.chkSubtractCustomerDiscount.TabIndex = 26
        Me.chkSubtractCustomerDiscount.Text = "Subtract Customer Discount"
        Me.chkSubtractCustomerDiscount.UseVisualStyleBackColor = True
        '
        'chkSubtractUnitDiscount
        '
        Me.chkSubtractUnitDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSubtractUnitDiscount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubtractUnitDiscount.Location = New System.Drawing.Point(10, 82)
        Me.chkSubtractUnitDiscount.Name = "chkSubtractUnitDiscount"
        Me.chkSubtractUnitDiscount.Size = New System.Drawing.Size(245, 17)
        Me.chkSubtractUnitDiscount.TabIndex = 25
        Me.chkSubtractUnitDiscount.Text = "Subtract Unit Discount"
        Me.chkSubtractUnitDiscount.UseVisualStyleBackColor = True
        '
        'ddlPriceIncludesVAT
        '
        Me.ddlPriceIncludesVAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlPriceIncludesVAT.FormattingEnabled = True
        Me.ddlPriceIncludesVAT.Location = New System.Drawing.Point(135, 52)
        Me.ddlPriceIncludesVAT.Name = "ddlPriceIncludesVAT"
        Me.ddlPriceIncludesVAT.Size = New System.Drawing.Size(121, 21)
        Me.ddlPriceIncludesVAT.TabIndex = 24
        Me.ddlPriceIncludesVAT.Tag = "IsRequired"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(117, 20)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Price includes VAT"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtVATPercentage)
        Me.GroupBox3.Controls.Add(Me.uichkShopBasedVAT)
        Me.GroupBox3.Controls.Add(Me.lblVatperc)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(5, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(486, 41)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'txtVATPercentage
        '
        Me.txtVATPercentage.Location = New System.Drawing.Point(338, 13)
        Me.txtVATPercentage.MaxLength = 3
        Me.txtVATPercentage.Name = "txtVATPercentage"
        Me.txtVATPercentage.Size = New System.Drawing.Size(121, 21)
        Me.txtVATPercentage.TabIndex = 22
        '
        'uichkShopBasedVAT
        '
        Me.uichkShopBasedVAT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uichkShopBasedVAT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uichkShopBasedVAT.Location = New System.Drawing.Point(4, 13)
        Me.uichkShopBasedVAT.Name = "uichkShopBasedVAT"
        Me.uichkShopBasedVAT.Size = New System.Drawing.Size(189, 17)
        Me.uichkShopBasedVAT.TabIndex = 5
        Me.uichkShopBasedVAT.Text = "Shop Based VAT"
        Me.uichkShopBasedVAT.UseVisualStyleBackColor = True
        '
        'lblVatperc
        '
        Me.lblVatperc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVatperc.Location = New System.Drawing.Point(226, 13)
        Me.lblVatperc.Name = "lblVatperc"
        Me.lblVatperc.Size = New System.Drawing.Size(100, 15)
        Me.lblVatperc.TabIndex = 20
        Me.lblVatperc.Text = "VAT %"
        '
        'chkIntegratedWithGL
        '
        Me.chkIntegratedWithGL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIntegratedWithGL.Location = New System.Drawing.Point(522, 326)
        Me.chkIntegratedWithGL.Name = "chkIntegratedWithGL"
        Me.chkIntegratedWithGL.Size = New System.Drawing.Size(189, 17)
        Me.chkIntegratedWithGL.TabIndex = 5
        Me.chkIntegratedWithGL.Text = "GL Integration"
        Me.chkIntegratedWithGL.UseVisualStyleBackColor = True
        '
        'grpMemberShopPrefix
        '
        Me.grpMemberShopPrefix.Controls.Add(Me.lblMemberShopPrefix)
        Me.grpMemberShopPrefix.Controls.Add(Me.txtShopMembershipCode)
        Me.grpMemberShopPrefix.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMemberShopPrefix.Location = New System.Drawing.Point(513, 6)
        Me.grpMemberShopPrefix.Name = "grpMemberShopPrefix"
        Me.grpMemberShopPrefix.Size = New System.Drawing.Size(200, 36)
        Me.grpMemberShopPrefix.TabIndex = 2
        Me.grpMemberShopPrefix.TabStop = False
        Me.grpMemberShopPrefix.Text = "MemberShop"
        '
        'lblMemberShopPrefix
        '
        Me.lblMemberShopPrefix.Location = New System.Drawing.Point(6, 15)
        Me.lblMemberShopPrefix.Name = "lblMemberShopPrefix"
        Me.lblMemberShopPrefix.Size = New System.Drawing.Size(109, 15)
        Me.lblMemberShopPrefix.TabIndex = 0
        Me.lblMemberShopPrefix.Text = "Member Shop Prefix"
        '
        'txtShopMembershipCode
        '
        Me.txtShopMembershipCode.Location = New System.Drawing.Point(152, 12)
        Me.txtShopMembershipCode.MaxLength = 3
        Me.txtShopMembershipCode.Name = "txtShopMembershipCode"
        Me.txtShopMembershipCode.Size = New System.Drawing.Size(43, 20)
        Me.txtShopMembershipCode.TabIndex = 1
        Me.txtShopMembershipCode.Tag = "IsRequired"
        '
        'grpOwnership
        '
        Me.grpOwnership.Controls.Add(Me.optFranchised)
        Me.grpOwnership.Controls.Add(Me.optCompanyOwned)
        Me.grpOwnership.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOwnership.Location = New System.Drawing.Point(717, 6)
        Me.grpOwnership.Name = "grpOwnership"
        Me.grpOwnership.Size = New System.Drawing.Size(289, 36)
        Me.grpOwnership.TabIndex = 3
        Me.grpOwnership.TabStop = False
        Me.grpOwnership.Text = "Ownership"
        '
        'optFranchised
        '
        Me.optFranchised.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optFranchised.Location = New System.Drawing.Point(160, 15)
        Me.optFranchised.Margin = New System.Windows.Forms.Padding(0)
        Me.optFranchised.Name = "optFranchised"
        Me.optFranchised.Size = New System.Drawing.Size(124, 17)
        Me.optFranchised.TabIndex = 1
        Me.optFranchised.Text = "Franchised"
        Me.optFranchised.UseVisualStyleBackColor = True
        '
        'optCompanyOwned
        '
        Me.optCompanyOwned.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optCompanyOwned.Checked = True
        Me.optCompanyOwned.Location = New System.Drawing.Point(4, 14)
        Me.optCompanyOwned.Margin = New System.Windows.Forms.Padding(0)
        Me.optCompanyOwned.Name = "optCompanyOwned"
        Me.optCompanyOwned.Size = New System.Drawing.Size(129, 17)
        Me.optCompanyOwned.TabIndex = 0
        Me.optCompanyOwned.TabStop = True
        Me.optCompanyOwned.Text = "Company Owned"
        Me.optCompanyOwned.UseVisualStyleBackColor = True
        '
        'grpMisc
        '
        Me.grpMisc.Controls.Add(Me.grp_CustomerDisplay)
        Me.grpMisc.Controls.Add(Me.txtGLPhyAuditExpense)
        Me.grpMisc.Controls.Add(Me.lblPhyAuditExpAc)
        Me.grpMisc.Controls.Add(Me.chkAllowShopAutoClosing)
        Me.grpMisc.Controls.Add(Me.chkEnableMemberCardSecurity)
        Me.grpMisc.Controls.Add(Me.chkAllowWholeSales)
        Me.grpMisc.Controls.Add(Me.chkNewItemInSTR)
        Me.grpMisc.Controls.Add(Me.chkPhyAuditImplementation)
        Me.grpMisc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMisc.Location = New System.Drawing.Point(513, 45)
        Me.grpMisc.Name = "grpMisc"
        Me.grpMisc.Size = New System.Drawing.Size(493, 141)
        Me.grpMisc.TabIndex = 4
        Me.grpMisc.TabStop = False
        Me.grpMisc.Text = "Misc"
        '
        'grp_CustomerDisplay
        '
        Me.grp_CustomerDisplay.Controls.Add(Me.txt_Poldisplay2)
        Me.grp_CustomerDisplay.Controls.Add(Me.Label13)
        Me.grp_CustomerDisplay.Controls.Add(Me.txt_Poldisplay1)
        Me.grp_CustomerDisplay.Controls.Add(Me.lbl_Poldisplay)
        Me.grp_CustomerDisplay.Location = New System.Drawing.Point(236, 17)
        Me.grp_CustomerDisplay.Name = "grp_CustomerDisplay"
        Me.grp_CustomerDisplay.Size = New System.Drawing.Size(248, 115)
        Me.grp_CustomerDisplay.TabIndex = 8
        Me.grp_CustomerDisplay.TabStop = False
        Me.grp_CustomerDisplay.Text = "Customer Display Message"
        '
        'txt_Poldisplay1
        '
        Me.txt_Poldisplay1.Location = New System.Drawing.Point(54, 25)
        Me.txt_Poldisplay1.MaxLength = 20
        Me.txt_Poldisplay1.Multiline = True
        Me.txt_Poldisplay1.Name = "txt_Poldisplay1"
        Me.txt_Poldisplay1.Size = New System.Drawing.Size(188, 36)
        Me.txt_Poldisplay1.TabIndex = 9
        '
        'lbl_Poldisplay
        '
        Me.lbl_Poldisplay.Location = New System.Drawing.Point(6, 28)
        Me.lbl_Poldisplay.Name = "lbl_Poldisplay"
        Me.lbl_Poldisplay.Size = New System.Drawing.Size(42, 22)
        Me.lbl_Poldisplay.TabIndex = 8
        Me.lbl_Poldisplay.Text = "Line 1"
        '
        'txtGLPhyAuditExpense
        '
        Me.txtGLPhyAuditExpense.AccountNameLabel = Me.Label2
        Me.txtGLPhyAuditExpense.GLAccountID = 0
        Me.txtGLPhyAuditExpense.Location = New System.Drawing.Point(343, 106)
        Me.txtGLPhyAuditExpense.Name = "txtGLPhyAuditExpense"
        Me.txtGLPhyAuditExpense.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLPhyAuditExpense.Size = New System.Drawing.Size(141, 20)
        Me.txtGLPhyAuditExpense.TabIndex = 7
        Me.txtGLPhyAuditExpense.Tag = "IsRequired"
        Me.txtGLPhyAuditExpense.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(997, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Visible = False
        '
        'lblPhyAuditExpAc
        '
        Me.lblPhyAuditExpAc.Location = New System.Drawing.Point(237, 106)
        Me.lblPhyAuditExpAc.Name = "lblPhyAuditExpAc"
        Me.lblPhyAuditExpAc.Size = New System.Drawing.Size(100, 15)
        Me.lblPhyAuditExpAc.TabIndex = 6
        Me.lblPhyAuditExpAc.Text = "Phy. Audit Exp."
        Me.lblPhyAuditExpAc.Visible = False
        '
        'chkAllowShopAutoClosing
        '
        Me.chkAllowShopAutoClosing.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowShopAutoClosing.Location = New System.Drawing.Point(6, 106)
        Me.chkAllowShopAutoClosing.Name = "chkAllowShopAutoClosing"
        Me.chkAllowShopAutoClosing.Size = New System.Drawing.Size(189, 17)
        Me.chkAllowShopAutoClosing.TabIndex = 4
        Me.chkAllowShopAutoClosing.Text = "Allow Shop Auto Closing"
        Me.chkAllowShopAutoClosing.UseVisualStyleBackColor = True
        '
        'chkEnableMemberCardSecurity
        '
        Me.chkEnableMemberCardSecurity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableMemberCardSecurity.Location = New System.Drawing.Point(6, 84)
        Me.chkEnableMemberCardSecurity.Name = "chkEnableMemberCardSecurity"
        Me.chkEnableMemberCardSecurity.Size = New System.Drawing.Size(189, 17)
        Me.chkEnableMemberCardSecurity.TabIndex = 3
        Me.chkEnableMemberCardSecurity.Text = "Enable Member Card Security"
        Me.chkEnableMemberCardSecurity.UseVisualStyleBackColor = True
        '
        'chkAllowWholeSales
        '
        Me.chkAllowWholeSales.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowWholeSales.Location = New System.Drawing.Point(6, 61)
        Me.chkAllowWholeSales.Name = "chkAllowWholeSales"
        Me.chkAllowWholeSales.Size = New System.Drawing.Size(189, 17)
        Me.chkAllowWholeSales.TabIndex = 2
        Me.chkAllowWholeSales.Text = "Allow Whole Sales"
        Me.chkAllowWholeSales.UseVisualStyleBackColor = True
        '
        'chkNewItemInSTR
        '
        Me.chkNewItemInSTR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNewItemInSTR.Location = New System.Drawing.Point(6, 38)
        Me.chkNewItemInSTR.Name = "chkNewItemInSTR"
        Me.chkNewItemInSTR.Size = New System.Drawing.Size(189, 17)
        Me.chkNewItemInSTR.TabIndex = 1
        Me.chkNewItemInSTR.Text = "Allow New Items in STR Dispatch"
        Me.chkNewItemInSTR.UseVisualStyleBackColor = True
        '
        'chkPhyAuditImplementation
        '
        Me.chkPhyAuditImplementation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPhyAuditImplementation.Location = New System.Drawing.Point(6, 15)
        Me.chkPhyAuditImplementation.Name = "chkPhyAuditImplementation"
        Me.chkPhyAuditImplementation.Size = New System.Drawing.Size(189, 17)
        Me.chkPhyAuditImplementation.TabIndex = 0
        Me.chkPhyAuditImplementation.Text = "Physical Audit Implementation"
        Me.chkPhyAuditImplementation.UseVisualStyleBackColor = True
        '
        'grpGLAccounts
        '
        Me.grpGLAccounts.Controls.Add(Me.Label6)
        Me.grpGLAccounts.Controls.Add(Me.Label5)
        Me.grpGLAccounts.Controls.Add(Me.Label4)
        Me.grpGLAccounts.Controls.Add(Me.Label3)
        Me.grpGLAccounts.Controls.Add(Me.Label1)
        Me.grpGLAccounts.Controls.Add(Me.txtGLShop)
        Me.grpGLAccounts.Controls.Add(Me.txtGLCrCardReceived)
        Me.grpGLAccounts.Controls.Add(Me.txtGLCOGS)
        Me.grpGLAccounts.Controls.Add(Me.txtGLCashInHand)
        Me.grpGLAccounts.Controls.Add(Me.txtGLExpense)
        Me.grpGLAccounts.Controls.Add(Me.txtGLSale)
        Me.grpGLAccounts.Controls.Add(Me.lblGLShopAc)
        Me.grpGLAccounts.Controls.Add(Me.lblCRCardRecvAc)
        Me.grpGLAccounts.Controls.Add(Me.lblGLCOGSAc)
        Me.grpGLAccounts.Controls.Add(Me.lblCashInHandAc)
        Me.grpGLAccounts.Controls.Add(Me.lblGLExpAc)
        Me.grpGLAccounts.Controls.Add(Me.lblGLSaleAc)
        Me.grpGLAccounts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpGLAccounts.Location = New System.Drawing.Point(516, 342)
        Me.grpGLAccounts.Name = "grpGLAccounts"
        Me.grpGLAccounts.Size = New System.Drawing.Size(493, 175)
        Me.grpGLAccounts.TabIndex = 5
        Me.grpGLAccounts.TabStop = False
        Me.grpGLAccounts.Text = "GL Accounts"
        Me.grpGLAccounts.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(247, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 19
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(247, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(247, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(246, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(247, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 14
        '
        'txtGLShop
        '
        Me.txtGLShop.Location = New System.Drawing.Point(112, 145)
        Me.txtGLShop.MaxLength = 3
        Me.txtGLShop.Name = "txtGLShop"
        Me.txtGLShop.Size = New System.Drawing.Size(43, 20)
        Me.txtGLShop.TabIndex = 13
        Me.txtGLShop.Tag = "IsRequired"
        '
        'txtGLCrCardReceived
        '
        Me.txtGLCrCardReceived.AccountNameLabel = Me.Label5
        Me.txtGLCrCardReceived.GLAccountID = 0
        Me.txtGLCrCardReceived.Location = New System.Drawing.Point(112, 119)
        Me.txtGLCrCardReceived.Name = "txtGLCrCardReceived"
        Me.txtGLCrCardReceived.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLCrCardReceived.Size = New System.Drawing.Size(129, 20)
        Me.txtGLCrCardReceived.TabIndex = 11
        Me.txtGLCrCardReceived.Tag = "IsRequired"
        '
        'txtGLCOGS
        '
        Me.txtGLCOGS.AccountNameLabel = Me.Label4
        Me.txtGLCOGS.GLAccountID = 0
        Me.txtGLCOGS.Location = New System.Drawing.Point(112, 93)
        Me.txtGLCOGS.Name = "txtGLCOGS"
        Me.txtGLCOGS.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLCOGS.Size = New System.Drawing.Size(129, 20)
        Me.txtGLCOGS.TabIndex = 9
        Me.txtGLCOGS.Tag = "IsRequired"
        '
        'txtGLCashInHand
        '
        Me.txtGLCashInHand.AccountNameLabel = Me.Label3
        Me.txtGLCashInHand.GLAccountID = 0
        Me.txtGLCashInHand.Location = New System.Drawing.Point(112, 68)
        Me.txtGLCashInHand.Name = "txtGLCashInHand"
        Me.txtGLCashInHand.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLCashInHand.Size = New System.Drawing.Size(129, 20)
        Me.txtGLCashInHand.TabIndex = 7
        Me.txtGLCashInHand.Tag = "IsRequired"
        '
        'txtGLExpense
        '
        Me.txtGLExpense.AccountNameLabel = Me.Label6
        Me.txtGLExpense.GLAccountID = 0
        Me.txtGLExpense.Location = New System.Drawing.Point(112, 42)
        Me.txtGLExpense.Name = "txtGLExpense"
        Me.txtGLExpense.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLExpense.Size = New System.Drawing.Size(129, 20)
        Me.txtGLExpense.TabIndex = 3
        Me.txtGLExpense.Tag = "IsRequired"
        '
        'txtGLSale
        '
        Me.txtGLSale.AccountNameLabel = Me.Label1
        Me.txtGLSale.GLAccountID = 0
        Me.txtGLSale.Location = New System.Drawing.Point(112, 16)
        Me.txtGLSale.Name = "txtGLSale"
        Me.txtGLSale.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLSale.Size = New System.Drawing.Size(129, 20)
        Me.txtGLSale.TabIndex = 1
        Me.txtGLSale.Tag = "IsRequired"
        '
        'lblGLShopAc
        '
        Me.lblGLShopAc.Location = New System.Drawing.Point(6, 145)
        Me.lblGLShopAc.Name = "lblGLShopAc"
        Me.lblGLShopAc.Size = New System.Drawing.Size(100, 15)
        Me.lblGLShopAc.TabIndex = 12
        Me.lblGLShopAc.Text = "GL Shop"
        '
        'lblCRCardRecvAc
        '
        Me.lblCRCardRecvAc.Location = New System.Drawing.Point(6, 119)
        Me.lblCRCardRecvAc.Name = "lblCRCardRecvAc"
        Me.lblCRCardRecvAc.Size = New System.Drawing.Size(100, 15)
        Me.lblCRCardRecvAc.TabIndex = 10
        Me.lblCRCardRecvAc.Text = "CR Card Rec."
        '
        'lblGLCOGSAc
        '
        Me.lblGLCOGSAc.Location = New System.Drawing.Point(6, 93)
        Me.lblGLCOGSAc.Name = "lblGLCOGSAc"
        Me.lblGLCOGSAc.Size = New System.Drawing.Size(100, 15)
        Me.lblGLCOGSAc.TabIndex = 8
        Me.lblGLCOGSAc.Text = "GL COGS"
        '
        'lblCashInHandAc
        '
        Me.lblCashInHandAc.Location = New System.Drawing.Point(6, 68)
        Me.lblCashInHandAc.Name = "lblCashInHandAc"
        Me.lblCashInHandAc.Size = New System.Drawing.Size(100, 15)
        Me.lblCashInHandAc.TabIndex = 6
        Me.lblCashInHandAc.Text = "Cash in Hand"
        '
        'lblGLExpAc
        '
        Me.lblGLExpAc.Location = New System.Drawing.Point(6, 42)
        Me.lblGLExpAc.Name = "lblGLExpAc"
        Me.lblGLExpAc.Size = New System.Drawing.Size(100, 15)
        Me.lblGLExpAc.TabIndex = 2
        Me.lblGLExpAc.Text = "GL Exp."
        '
        'lblGLSaleAc
        '
        Me.lblGLSaleAc.Location = New System.Drawing.Point(6, 16)
        Me.lblGLSaleAc.Name = "lblGLSaleAc"
        Me.lblGLSaleAc.Size = New System.Drawing.Size(100, 15)
        Me.lblGLSaleAc.TabIndex = 0
        Me.lblGLSaleAc.Text = "GL Sale"
        '
        'grpInvoiceOptions
        '
        Me.grpInvoiceOptions.Controls.Add(Me.btnMakeShopNRepl)
        Me.grpInvoiceOptions.Controls.Add(Me.Label10)
        Me.grpInvoiceOptions.Controls.Add(Me.chkSaleTaxApplicable)
        Me.grpInvoiceOptions.Controls.Add(Me.Label11)
        Me.grpInvoiceOptions.Controls.Add(Me.txtMins)
        Me.grpInvoiceOptions.Controls.Add(Me.chkPrintNTNNo)
        Me.grpInvoiceOptions.Controls.Add(Me.chkPrintSTNNo)
        Me.grpInvoiceOptions.Controls.Add(Me.lblIncomeTaxRate)
        Me.grpInvoiceOptions.Controls.Add(Me.txtITPercentage)
        Me.grpInvoiceOptions.Controls.Add(Me.lblSaleTaxRate)
        Me.grpInvoiceOptions.Controls.Add(Me.lblNTNNo)
        Me.grpInvoiceOptions.Controls.Add(Me.txtSTPercentage)
        Me.grpInvoiceOptions.Controls.Add(Me.txtNTNNo)
        Me.grpInvoiceOptions.Controls.Add(Me.txtSTNNo)
        Me.grpInvoiceOptions.Controls.Add(Me.lblSaleTaxNo)
        Me.grpInvoiceOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoiceOptions.Location = New System.Drawing.Point(9, 364)
        Me.grpInvoiceOptions.Name = "grpInvoiceOptions"
        Me.grpInvoiceOptions.Size = New System.Drawing.Size(500, 153)
        Me.grpInvoiceOptions.TabIndex = 1
        Me.grpInvoiceOptions.TabStop = False
        Me.grpInvoiceOptions.Text = "Invoice Options"
        '
        'btnMakeShopNRepl
        '
        Me.btnMakeShopNRepl.Location = New System.Drawing.Point(371, 124)
        Me.btnMakeShopNRepl.Name = "btnMakeShopNRepl"
        Me.btnMakeShopNRepl.Size = New System.Drawing.Size(120, 23)
        Me.btnMakeShopNRepl.TabIndex = 11
        Me.btnMakeShopNRepl.Text = "Disable Replication"
        Me.btnMakeShopNRepl.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(314, 129)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "mins"
        '
        'chkSaleTaxApplicable
        '
        Me.chkSaleTaxApplicable.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaleTaxApplicable.Location = New System.Drawing.Point(332, 69)
        Me.chkSaleTaxApplicable.Name = "chkSaleTaxApplicable"
        Me.chkSaleTaxApplicable.Size = New System.Drawing.Size(160, 17)
        Me.chkSaleTaxApplicable.TabIndex = 8
        Me.chkSaleTaxApplicable.Text = "Sales Tax Applicable"
        Me.chkSaleTaxApplicable.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 124)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(233, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Database replicaion should be done after every "
        '
        'txtMins
        '
        Me.txtMins.Location = New System.Drawing.Point(246, 122)
        Me.txtMins.Maximum = New Decimal(New Integer() {1500, 0, 0, 0})
        Me.txtMins.Name = "txtMins"
        Me.txtMins.Size = New System.Drawing.Size(60, 20)
        Me.txtMins.TabIndex = 18
        '
        'chkPrintNTNNo
        '
        Me.chkPrintNTNNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintNTNNo.Location = New System.Drawing.Point(332, 43)
        Me.chkPrintNTNNo.Name = "chkPrintNTNNo"
        Me.chkPrintNTNNo.Size = New System.Drawing.Size(160, 17)
        Me.chkPrintNTNNo.TabIndex = 5
        Me.chkPrintNTNNo.Text = "Print"
        Me.chkPrintNTNNo.UseVisualStyleBackColor = True
        '
        'chkPrintSTNNo
        '
        Me.chkPrintSTNNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintSTNNo.Location = New System.Drawing.Point(332, 19)
        Me.chkPrintSTNNo.Name = "chkPrintSTNNo"
        Me.chkPrintSTNNo.Size = New System.Drawing.Size(160, 17)
        Me.chkPrintSTNNo.TabIndex = 2
        Me.chkPrintSTNNo.Text = "Print"
        Me.chkPrintSTNNo.UseVisualStyleBackColor = True
        '
        'lblIncomeTaxRate
        '
        Me.lblIncomeTaxRate.Location = New System.Drawing.Point(7, 94)
        Me.lblIncomeTaxRate.Name = "lblIncomeTaxRate"
        Me.lblIncomeTaxRate.Size = New System.Drawing.Size(100, 15)
        Me.lblIncomeTaxRate.TabIndex = 9
        Me.lblIncomeTaxRate.Text = "Income Tax (%)"
        '
        'txtITPercentage
        '
        Me.txtITPercentage.Location = New System.Drawing.Point(113, 94)
        Me.txtITPercentage.MaxLength = 9
        Me.txtITPercentage.Name = "txtITPercentage"
        Me.txtITPercentage.Size = New System.Drawing.Size(103, 20)
        Me.txtITPercentage.TabIndex = 10
        '
        'lblSaleTaxRate
        '
        Me.lblSaleTaxRate.Location = New System.Drawing.Point(7, 71)
        Me.lblSaleTaxRate.Name = "lblSaleTaxRate"
        Me.lblSaleTaxRate.Size = New System.Drawing.Size(100, 15)
        Me.lblSaleTaxRate.TabIndex = 6
        Me.lblSaleTaxRate.Text = "Sale Tax (%)"
        '
        'lblNTNNo
        '
        Me.lblNTNNo.Location = New System.Drawing.Point(7, 45)
        Me.lblNTNNo.Name = "lblNTNNo"
        Me.lblNTNNo.Size = New System.Drawing.Size(100, 15)
        Me.lblNTNNo.TabIndex = 3
        Me.lblNTNNo.Text = "NTN #"
        '
        'txtSTPercentage
        '
        Me.txtSTPercentage.Location = New System.Drawing.Point(113, 71)
        Me.txtSTPercentage.MaxLength = 9
        Me.txtSTPercentage.Name = "txtSTPercentage"
        Me.txtSTPercentage.Size = New System.Drawing.Size(103, 20)
        Me.txtSTPercentage.TabIndex = 7
        '
        'txtNTNNo
        '
        Me.txtNTNNo.Location = New System.Drawing.Point(113, 45)
        Me.txtNTNNo.MaxLength = 50
        Me.txtNTNNo.Name = "txtNTNNo"
        Me.txtNTNNo.Size = New System.Drawing.Size(212, 20)
        Me.txtNTNNo.TabIndex = 4
        Me.txtNTNNo.Tag = ""
        '
        'txtSTNNo
        '
        Me.txtSTNNo.Location = New System.Drawing.Point(113, 19)
        Me.txtSTNNo.MaxLength = 50
        Me.txtSTNNo.Name = "txtSTNNo"
        Me.txtSTNNo.Size = New System.Drawing.Size(212, 20)
        Me.txtSTNNo.TabIndex = 1
        Me.txtSTNNo.Tag = ""
        '
        'lblSaleTaxNo
        '
        Me.lblSaleTaxNo.Location = New System.Drawing.Point(7, 20)
        Me.lblSaleTaxNo.Name = "lblSaleTaxNo"
        Me.lblSaleTaxNo.Size = New System.Drawing.Size(100, 15)
        Me.lblSaleTaxNo.TabIndex = 0
        Me.lblSaleTaxNo.Text = "Sales Tax #"
        '
        'grpShopDefinition
        '
        Me.grpShopDefinition.Controls.Add(Me.lblPhone1)
        Me.grpShopDefinition.Controls.Add(Me.lblOpeningDate)
        Me.grpShopDefinition.Controls.Add(Me.lblType)
        Me.grpShopDefinition.Controls.Add(Me.lblPhone2)
        Me.grpShopDefinition.Controls.Add(Me.lblEmail)
        Me.grpShopDefinition.Controls.Add(Me.lblClosingDate)
        Me.grpShopDefinition.Controls.Add(Me.lblGroup)
        Me.grpShopDefinition.Controls.Add(Me.lblPriority)
        Me.grpShopDefinition.Controls.Add(Me.lblCity)
        Me.grpShopDefinition.Controls.Add(Me.lblComments)
        Me.grpShopDefinition.Controls.Add(Me.txtShopComments)
        Me.grpShopDefinition.Controls.Add(Me.txtShopPhone2)
        Me.grpShopDefinition.Controls.Add(Me.txtShopPhone1)
        Me.grpShopDefinition.Controls.Add(Me.txtShopEmail)
        Me.grpShopDefinition.Controls.Add(Me.dtpShopClosingDate)
        Me.grpShopDefinition.Controls.Add(Me.dtpShopOpeningDate)
        Me.grpShopDefinition.Controls.Add(Me.ddlShopType)
        Me.grpShopDefinition.Controls.Add(Me.ddlShopGroup)
        Me.grpShopDefinition.Controls.Add(Me.ddlShopPriority)
        Me.grpShopDefinition.Controls.Add(Me.ddlShopCity)
        Me.grpShopDefinition.Controls.Add(Me.lblAddress)
        Me.grpShopDefinition.Controls.Add(Me.lblSortOrder)
        Me.grpShopDefinition.Controls.Add(Me.lblCode)
        Me.grpShopDefinition.Controls.Add(Me.txtAddress)
        Me.grpShopDefinition.Controls.Add(Me.txtShopSortOrder)
        Me.grpShopDefinition.Controls.Add(Me.txtShopCode)
        Me.grpShopDefinition.Controls.Add(Me.txtShopName)
        Me.grpShopDefinition.Controls.Add(Me.lblName)
        Me.grpShopDefinition.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpShopDefinition.Location = New System.Drawing.Point(9, 6)
        Me.grpShopDefinition.Name = "grpShopDefinition"
        Me.grpShopDefinition.Size = New System.Drawing.Size(500, 356)
        Me.grpShopDefinition.TabIndex = 0
        Me.grpShopDefinition.TabStop = False
        Me.grpShopDefinition.Text = "Shop Definition"
        '
        'lblPhone1
        '
        Me.lblPhone1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone1.Location = New System.Drawing.Point(7, 228)
        Me.lblPhone1.Name = "lblPhone1"
        Me.lblPhone1.Size = New System.Drawing.Size(100, 15)
        Me.lblPhone1.TabIndex = 28
        Me.lblPhone1.Text = "Phone1"
        '
        'lblOpeningDate
        '
        Me.lblOpeningDate.Location = New System.Drawing.Point(7, 173)
        Me.lblOpeningDate.Name = "lblOpeningDate"
        Me.lblOpeningDate.Size = New System.Drawing.Size(100, 15)
        Me.lblOpeningDate.TabIndex = 14
        Me.lblOpeningDate.Text = "Opening Date"
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(257, 146)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(100, 15)
        Me.lblType.TabIndex = 12
        Me.lblType.Text = "Type"
        '
        'lblPhone2
        '
        Me.lblPhone2.Location = New System.Drawing.Point(257, 225)
        Me.lblPhone2.Name = "lblPhone2"
        Me.lblPhone2.Size = New System.Drawing.Size(100, 15)
        Me.lblPhone2.TabIndex = 22
        Me.lblPhone2.Text = "Phone2"
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(7, 199)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 15)
        Me.lblEmail.TabIndex = 18
        Me.lblEmail.Text = "Email"
        '
        'lblClosingDate
        '
        Me.lblClosingDate.Location = New System.Drawing.Point(257, 173)
        Me.lblClosingDate.Name = "lblClosingDate"
        Me.lblClosingDate.Size = New System.Drawing.Size(100, 15)
        Me.lblClosingDate.TabIndex = 16
        Me.lblClosingDate.Text = "Closing Date"
        '
        'lblGroup
        '
        Me.lblGroup.Location = New System.Drawing.Point(7, 146)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(100, 15)
        Me.lblGroup.TabIndex = 10
        Me.lblGroup.Text = "Group"
        '
        'lblPriority
        '
        Me.lblPriority.Location = New System.Drawing.Point(257, 120)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(100, 15)
        Me.lblPriority.TabIndex = 8
        Me.lblPriority.Text = "Priority"
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(7, 120)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(100, 15)
        Me.lblCity.TabIndex = 6
        Me.lblCity.Text = "City"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(7, 276)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(100, 15)
        Me.lblComments.TabIndex = 26
        Me.lblComments.Text = "Comments"
        '
        'txtShopComments
        '
        Me.txtShopComments.Location = New System.Drawing.Point(113, 276)
        Me.txtShopComments.MaxLength = 250
        Me.txtShopComments.Multiline = True
        Me.txtShopComments.Name = "txtShopComments"
        Me.txtShopComments.Size = New System.Drawing.Size(380, 73)
        Me.txtShopComments.TabIndex = 27
        '
        'txtShopPhone2
        '
        Me.txtShopPhone2.Location = New System.Drawing.Point(371, 225)
        Me.txtShopPhone2.MaxLength = 25
        Me.txtShopPhone2.Name = "txtShopPhone2"
        Me.txtShopPhone2.Size = New System.Drawing.Size(121, 20)
        Me.txtShopPhone2.TabIndex = 23
        '
        'txtShopPhone1
        '
        Me.txtShopPhone1.Location = New System.Drawing.Point(113, 225)
        Me.txtShopPhone1.MaxLength = 25
        Me.txtShopPhone1.Name = "txtShopPhone1"
        Me.txtShopPhone1.Size = New System.Drawing.Size(121, 20)
        Me.txtShopPhone1.TabIndex = 21
        '
        'txtShopEmail
        '
        Me.txtShopEmail.Location = New System.Drawing.Point(113, 199)
        Me.txtShopEmail.MaxLength = 50
        Me.txtShopEmail.Name = "txtShopEmail"
        Me.txtShopEmail.Size = New System.Drawing.Size(379, 20)
        Me.txtShopEmail.TabIndex = 19
        Me.txtShopEmail.Tag = ""
        '
        'dtpShopClosingDate
        '
        Me.dtpShopClosingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpShopClosingDate.Location = New System.Drawing.Point(372, 173)
        Me.dtpShopClosingDate.Name = "dtpShopClosingDate"
        Me.dtpShopClosingDate.ShowCheckBox = True
        Me.dtpShopClosingDate.Size = New System.Drawing.Size(121, 20)
        Me.dtpShopClosingDate.TabIndex = 17
        '
        'dtpShopOpeningDate
        '
        Me.dtpShopOpeningDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpShopOpeningDate.Location = New System.Drawing.Point(113, 173)
        Me.dtpShopOpeningDate.Name = "dtpShopOpeningDate"
        Me.dtpShopOpeningDate.ShowCheckBox = True
        Me.dtpShopOpeningDate.Size = New System.Drawing.Size(121, 20)
        Me.dtpShopOpeningDate.TabIndex = 15
        '
        'ddlShopType
        '
        Me.ddlShopType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlShopType.FormattingEnabled = True
        Me.ddlShopType.Location = New System.Drawing.Point(372, 146)
        Me.ddlShopType.Name = "ddlShopType"
        Me.ddlShopType.Size = New System.Drawing.Size(121, 21)
        Me.ddlShopType.TabIndex = 13
        Me.ddlShopType.Tag = "IsRequired"
        '
        'ddlShopGroup
        '
        Me.ddlShopGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlShopGroup.FormattingEnabled = True
        Me.ddlShopGroup.Location = New System.Drawing.Point(113, 146)
        Me.ddlShopGroup.Name = "ddlShopGroup"
        Me.ddlShopGroup.Size = New System.Drawing.Size(121, 21)
        Me.ddlShopGroup.TabIndex = 11
        Me.ddlShopGroup.Tag = "IsRequired"
        '
        'ddlShopPriority
        '
        Me.ddlShopPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlShopPriority.FormattingEnabled = True
        Me.ddlShopPriority.Location = New System.Drawing.Point(372, 120)
        Me.ddlShopPriority.Name = "ddlShopPriority"
        Me.ddlShopPriority.Size = New System.Drawing.Size(121, 21)
        Me.ddlShopPriority.TabIndex = 9
        Me.ddlShopPriority.Tag = "IsRequired"
        '
        'ddlShopCity
        '
        Me.ddlShopCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlShopCity.FormattingEnabled = True
        Me.ddlShopCity.Location = New System.Drawing.Point(113, 120)
        Me.ddlShopCity.Name = "ddlShopCity"
        Me.ddlShopCity.Size = New System.Drawing.Size(121, 21)
        Me.ddlShopCity.TabIndex = 7
        Me.ddlShopCity.Tag = "IsRequired"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(7, 45)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 15)
        Me.lblAddress.TabIndex = 4
        Me.lblAddress.Text = "Address"
        '
        'lblSortOrder
        '
        Me.lblSortOrder.Location = New System.Drawing.Point(7, 250)
        Me.lblSortOrder.Name = "lblSortOrder"
        Me.lblSortOrder.Size = New System.Drawing.Size(100, 15)
        Me.lblSortOrder.TabIndex = 24
        Me.lblSortOrder.Text = "Sort Order"
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(331, 19)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(96, 15)
        Me.lblCode.TabIndex = 2
        Me.lblCode.Text = "Code"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(113, 45)
        Me.txtAddress.MaxLength = 500
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(380, 70)
        Me.txtAddress.TabIndex = 5
        '
        'txtShopSortOrder
        '
        Me.txtShopSortOrder.Location = New System.Drawing.Point(113, 250)
        Me.txtShopSortOrder.MaxLength = 9
        Me.txtShopSortOrder.Name = "txtShopSortOrder"
        Me.txtShopSortOrder.Size = New System.Drawing.Size(121, 20)
        Me.txtShopSortOrder.TabIndex = 25
        '
        'txtShopCode
        '
        Me.txtShopCode.Location = New System.Drawing.Point(429, 19)
        Me.txtShopCode.MaxLength = 50
        Me.txtShopCode.Name = "txtShopCode"
        Me.txtShopCode.Size = New System.Drawing.Size(63, 20)
        Me.txtShopCode.TabIndex = 3
        Me.txtShopCode.Tag = "IsRequired"
        '
        'txtShopName
        '
        Me.txtShopName.Location = New System.Drawing.Point(113, 19)
        Me.txtShopName.MaxLength = 50
        Me.txtShopName.Name = "txtShopName"
        Me.txtShopName.Size = New System.Drawing.Size(212, 20)
        Me.txtShopName.TabIndex = 1
        Me.txtShopName.Tag = "IsRequired"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(7, 19)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'TabPgShopEmployees
        '
        Me.TabPgShopEmployees.Controls.Add(Me.GroupBox12)
        Me.TabPgShopEmployees.Controls.Add(Me.GroupBox7)
        Me.TabPgShopEmployees.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopEmployees.Name = "TabPgShopEmployees"
        Me.TabPgShopEmployees.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgShopEmployees.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgShopEmployees.TabIndex = 1
        Me.TabPgShopEmployees.Text = "Shop Employees"
        Me.TabPgShopEmployees.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox12.Controls.Add(Me.grdShopEmployees)
        Me.GroupBox12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox12.Location = New System.Drawing.Point(9, 278)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(1003, 236)
        Me.GroupBox12.TabIndex = 21
        Me.GroupBox12.TabStop = False
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdShopEmployees
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(996, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'grdShopEmployees
        '
        Me.grdShopEmployees.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdShopEmployees.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdShopEmployees.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Picture
        Me.grdShopEmployees.EmptyRows = True
        Me.grdShopEmployees.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdShopEmployees.GroupByBoxVisible = False
        Me.grdShopEmployees.Location = New System.Drawing.Point(4, 40)
        Me.grdShopEmployees.Name = "grdShopEmployees"
        Me.grdShopEmployees.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdShopEmployees.Size = New System.Drawing.Size(996, 190)
        Me.grdShopEmployees.TabIndex = 7
        Me.grdShopEmployees.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lblEmployeeEndDate)
        Me.GroupBox7.Controls.Add(Me.lblEmployeeStartDate)
        Me.GroupBox7.Controls.Add(Me.chkSetAsSalesPerson)
        Me.GroupBox7.Controls.Add(Me.dtpEmployeeEndDate)
        Me.GroupBox7.Controls.Add(Me.dtpEmployeeStartDate)
        Me.GroupBox7.Controls.Add(Me.txtEmployeeSalary)
        Me.GroupBox7.Controls.Add(Me.cmbUser)
        Me.GroupBox7.Controls.Add(Me.ddlEmployeeType)
        Me.GroupBox7.Controls.Add(Me.lblShopInfo1)
        Me.GroupBox7.Controls.Add(Me.lblEmployeeSalary)
        Me.GroupBox7.Controls.Add(Me.lblEmployeeCode)
        Me.GroupBox7.Controls.Add(Me.lblEmployeeName)
        Me.GroupBox7.Controls.Add(Me.txtShopEmployeeCode)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.txtShopEmployeeName)
        Me.GroupBox7.Controls.Add(Me.lblEmployeeType)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1003, 266)
        Me.GroupBox7.TabIndex = 5
        Me.GroupBox7.TabStop = False
        '
        'lblEmployeeEndDate
        '
        Me.lblEmployeeEndDate.Location = New System.Drawing.Point(8, 190)
        Me.lblEmployeeEndDate.Name = "lblEmployeeEndDate"
        Me.lblEmployeeEndDate.Size = New System.Drawing.Size(100, 15)
        Me.lblEmployeeEndDate.TabIndex = 20
        Me.lblEmployeeEndDate.Text = "End Date"
        '
        'lblEmployeeStartDate
        '
        Me.lblEmployeeStartDate.Location = New System.Drawing.Point(8, 164)
        Me.lblEmployeeStartDate.Name = "lblEmployeeStartDate"
        Me.lblEmployeeStartDate.Size = New System.Drawing.Size(100, 15)
        Me.lblEmployeeStartDate.TabIndex = 19
        Me.lblEmployeeStartDate.Text = "Start Date"
        '
        'chkSetAsSalesPerson
        '
        Me.chkSetAsSalesPerson.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSetAsSalesPerson.Location = New System.Drawing.Point(6, 214)
        Me.chkSetAsSalesPerson.Name = "chkSetAsSalesPerson"
        Me.chkSetAsSalesPerson.Size = New System.Drawing.Size(226, 17)
        Me.chkSetAsSalesPerson.TabIndex = 18
        Me.chkSetAsSalesPerson.Text = "Set As Sales Person"
        Me.chkSetAsSalesPerson.UseVisualStyleBackColor = True
        '
        'dtpEmployeeEndDate
        '
        Me.dtpEmployeeEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEmployeeEndDate.Location = New System.Drawing.Point(113, 190)
        Me.dtpEmployeeEndDate.Name = "dtpEmployeeEndDate"
        Me.dtpEmployeeEndDate.ShowCheckBox = True
        Me.dtpEmployeeEndDate.Size = New System.Drawing.Size(119, 20)
        Me.dtpEmployeeEndDate.TabIndex = 17
        '
        'dtpEmployeeStartDate
        '
        Me.dtpEmployeeStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEmployeeStartDate.Location = New System.Drawing.Point(113, 164)
        Me.dtpEmployeeStartDate.Name = "dtpEmployeeStartDate"
        Me.dtpEmployeeStartDate.ShowCheckBox = True
        Me.dtpEmployeeStartDate.Size = New System.Drawing.Size(119, 20)
        Me.dtpEmployeeStartDate.TabIndex = 16
        '
        'txtEmployeeSalary
        '
        Me.txtEmployeeSalary.Location = New System.Drawing.Point(113, 138)
        Me.txtEmployeeSalary.MaxLength = 9
        Me.txtEmployeeSalary.Name = "txtEmployeeSalary"
        Me.txtEmployeeSalary.Size = New System.Drawing.Size(119, 20)
        Me.txtEmployeeSalary.TabIndex = 11
        '
        'cmbUser
        '
        Me.cmbUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUser.FormattingEnabled = True
        Me.cmbUser.Location = New System.Drawing.Point(113, 237)
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Size = New System.Drawing.Size(119, 21)
        Me.cmbUser.TabIndex = 10
        Me.cmbUser.Tag = "IsRequired"
        '
        'ddlEmployeeType
        '
        Me.ddlEmployeeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEmployeeType.FormattingEnabled = True
        Me.ddlEmployeeType.Location = New System.Drawing.Point(113, 111)
        Me.ddlEmployeeType.Name = "ddlEmployeeType"
        Me.ddlEmployeeType.Size = New System.Drawing.Size(212, 21)
        Me.ddlEmployeeType.TabIndex = 10
        Me.ddlEmployeeType.Tag = "IsRequired"
        '
        'lblShopInfo1
        '
        Me.lblShopInfo1.BackColor = System.Drawing.Color.Transparent
        Me.lblShopInfo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShopInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopInfo1.Location = New System.Drawing.Point(2, 8)
        Me.lblShopInfo1.Name = "lblShopInfo1"
        Me.lblShopInfo1.Size = New System.Drawing.Size(1000, 40)
        Me.lblShopInfo1.TabIndex = 9
        Me.lblShopInfo1.Text = "Selected Shop Info"
        Me.lblShopInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmployeeSalary
        '
        Me.lblEmployeeSalary.Location = New System.Drawing.Point(8, 138)
        Me.lblEmployeeSalary.Name = "lblEmployeeSalary"
        Me.lblEmployeeSalary.Size = New System.Drawing.Size(100, 15)
        Me.lblEmployeeSalary.TabIndex = 8
        Me.lblEmployeeSalary.Text = "Salary"
        '
        'lblEmployeeCode
        '
        Me.lblEmployeeCode.Location = New System.Drawing.Point(8, 85)
        Me.lblEmployeeCode.Name = "lblEmployeeCode"
        Me.lblEmployeeCode.Size = New System.Drawing.Size(100, 15)
        Me.lblEmployeeCode.TabIndex = 7
        Me.lblEmployeeCode.Text = "Code"
        '
        'lblEmployeeName
        '
        Me.lblEmployeeName.Location = New System.Drawing.Point(8, 59)
        Me.lblEmployeeName.Name = "lblEmployeeName"
        Me.lblEmployeeName.Size = New System.Drawing.Size(100, 15)
        Me.lblEmployeeName.TabIndex = 6
        Me.lblEmployeeName.Text = "Name"
        '
        'txtShopEmployeeCode
        '
        Me.txtShopEmployeeCode.Location = New System.Drawing.Point(113, 85)
        Me.txtShopEmployeeCode.MaxLength = 50
        Me.txtShopEmployeeCode.Name = "txtShopEmployeeCode"
        Me.txtShopEmployeeCode.Size = New System.Drawing.Size(212, 20)
        Me.txtShopEmployeeCode.TabIndex = 3
        Me.txtShopEmployeeCode.Tag = "IsRequired"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(7, 239)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Attach User"
        '
        'txtShopEmployeeName
        '
        Me.txtShopEmployeeName.Location = New System.Drawing.Point(113, 59)
        Me.txtShopEmployeeName.MaxLength = 50
        Me.txtShopEmployeeName.Name = "txtShopEmployeeName"
        Me.txtShopEmployeeName.Size = New System.Drawing.Size(212, 20)
        Me.txtShopEmployeeName.TabIndex = 2
        Me.txtShopEmployeeName.Tag = "IsRequired"
        '
        'lblEmployeeType
        '
        Me.lblEmployeeType.Location = New System.Drawing.Point(7, 113)
        Me.lblEmployeeType.Name = "lblEmployeeType"
        Me.lblEmployeeType.Size = New System.Drawing.Size(100, 15)
        Me.lblEmployeeType.TabIndex = 0
        Me.lblEmployeeType.Text = "Type"
        '
        'TabPgShopAccounts
        '
        Me.TabPgShopAccounts.Controls.Add(Me.GroupBox8)
        Me.TabPgShopAccounts.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopAccounts.Name = "TabPgShopAccounts"
        Me.TabPgShopAccounts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgShopAccounts.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgShopAccounts.TabIndex = 2
        Me.TabPgShopAccounts.Text = "Shop Accounts"
        Me.TabPgShopAccounts.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.grdShopAccounts)
        Me.GroupBox8.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox8.Controls.Add(Me.lblShopInfo2)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1003, 512)
        Me.GroupBox8.TabIndex = 6
        Me.GroupBox8.TabStop = False
        '
        'grdShopAccounts
        '
        Me.grdShopAccounts.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Picture
        Me.grdShopAccounts.EmptyRows = True
        Me.grdShopAccounts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdShopAccounts.GroupByBoxVisible = False
        Me.grdShopAccounts.Location = New System.Drawing.Point(6, 85)
        Me.grdShopAccounts.Name = "grdShopAccounts"
        Me.grdShopAccounts.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdShopAccounts.Size = New System.Drawing.Size(991, 421)
        Me.grdShopAccounts.TabIndex = 12
        Me.grdShopAccounts.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(5, 51)
        Me.UiCtrlGridBar3.MyGrid = Me.grdShopAccounts
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar3.TabIndex = 10
        '
        'lblShopInfo2
        '
        Me.lblShopInfo2.BackColor = System.Drawing.Color.Transparent
        Me.lblShopInfo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShopInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopInfo2.Location = New System.Drawing.Point(2, 8)
        Me.lblShopInfo2.Name = "lblShopInfo2"
        Me.lblShopInfo2.Size = New System.Drawing.Size(1000, 40)
        Me.lblShopInfo2.TabIndex = 9
        Me.lblShopInfo2.Text = "Selected Shop Info"
        Me.lblShopInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPgFranchiseDiscount
        '
        Me.TabPgFranchiseDiscount.Controls.Add(Me.GroupBox9)
        Me.TabPgFranchiseDiscount.Location = New System.Drawing.Point(4, 22)
        Me.TabPgFranchiseDiscount.Name = "TabPgFranchiseDiscount"
        Me.TabPgFranchiseDiscount.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgFranchiseDiscount.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgFranchiseDiscount.TabIndex = 3
        Me.TabPgFranchiseDiscount.Text = "Franchise Discount"
        Me.TabPgFranchiseDiscount.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkShowHistory)
        Me.GroupBox9.Controls.Add(Me.grdFranchiseDiscounts)
        Me.GroupBox9.Controls.Add(Me.UiCtrlGridBar4)
        Me.GroupBox9.Controls.Add(Me.lblShopInfo3)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(1003, 512)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        '
        'chkShowHistory
        '
        Me.chkShowHistory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowHistory.Location = New System.Drawing.Point(888, 59)
        Me.chkShowHistory.Name = "chkShowHistory"
        Me.chkShowHistory.Size = New System.Drawing.Size(109, 17)
        Me.chkShowHistory.TabIndex = 12
        Me.chkShowHistory.Text = "Show History"
        Me.chkShowHistory.UseVisualStyleBackColor = True
        '
        'grdFranchiseDiscounts
        '
        Me.grdFranchiseDiscounts.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Picture
        Me.grdFranchiseDiscounts.EmptyRows = True
        Me.grdFranchiseDiscounts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFranchiseDiscounts.GroupByBoxVisible = False
        Me.grdFranchiseDiscounts.Location = New System.Drawing.Point(6, 85)
        Me.grdFranchiseDiscounts.Name = "grdFranchiseDiscounts"
        Me.grdFranchiseDiscounts.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdFranchiseDiscounts.Size = New System.Drawing.Size(991, 421)
        Me.grdFranchiseDiscounts.TabIndex = 11
        Me.grdFranchiseDiscounts.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlGridBar4
        '
        Me.UiCtrlGridBar4.Location = New System.Drawing.Point(5, 51)
        Me.UiCtrlGridBar4.MyGrid = Me.grdFranchiseDiscounts
        Me.UiCtrlGridBar4.Name = "UiCtrlGridBar4"
        Me.UiCtrlGridBar4.Size = New System.Drawing.Size(877, 25)
        Me.UiCtrlGridBar4.TabIndex = 10
        '
        'lblShopInfo3
        '
        Me.lblShopInfo3.BackColor = System.Drawing.Color.Transparent
        Me.lblShopInfo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShopInfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopInfo3.Location = New System.Drawing.Point(2, 8)
        Me.lblShopInfo3.Name = "lblShopInfo3"
        Me.lblShopInfo3.Size = New System.Drawing.Size(1000, 40)
        Me.lblShopInfo3.TabIndex = 9
        Me.lblShopInfo3.Text = "Selected Shop Info"
        Me.lblShopInfo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPgShopCreditCard
        '
        Me.TabPgShopCreditCard.Controls.Add(Me.GroupBox10)
        Me.TabPgShopCreditCard.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopCreditCard.Name = "TabPgShopCreditCard"
        Me.TabPgShopCreditCard.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgShopCreditCard.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgShopCreditCard.TabIndex = 4
        Me.TabPgShopCreditCard.Text = "Shop Credit Cards"
        Me.TabPgShopCreditCard.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.grdShopCreditCards)
        Me.GroupBox10.Controls.Add(Me.UiCtrlGridBar5)
        Me.GroupBox10.Controls.Add(Me.lblShopInfo4)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(1003, 512)
        Me.GroupBox10.TabIndex = 7
        Me.GroupBox10.TabStop = False
        '
        'grdShopCreditCards
        '
        Me.grdShopCreditCards.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Picture
        Me.grdShopCreditCards.EmptyRows = True
        Me.grdShopCreditCards.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdShopCreditCards.GroupByBoxVisible = False
        Me.grdShopCreditCards.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdShopCreditCards.Location = New System.Drawing.Point(6, 85)
        Me.grdShopCreditCards.Name = "grdShopCreditCards"
        Me.grdShopCreditCards.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdShopCreditCards.Size = New System.Drawing.Size(991, 421)
        Me.grdShopCreditCards.TabIndex = 12
        Me.grdShopCreditCards.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlGridBar5
        '
        Me.UiCtrlGridBar5.Location = New System.Drawing.Point(5, 51)
        Me.UiCtrlGridBar5.MyGrid = Me.grdShopCreditCards
        Me.UiCtrlGridBar5.Name = "UiCtrlGridBar5"
        Me.UiCtrlGridBar5.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar5.TabIndex = 10
        '
        'lblShopInfo4
        '
        Me.lblShopInfo4.BackColor = System.Drawing.Color.Transparent
        Me.lblShopInfo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShopInfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopInfo4.Location = New System.Drawing.Point(2, 8)
        Me.lblShopInfo4.Name = "lblShopInfo4"
        Me.lblShopInfo4.Size = New System.Drawing.Size(1000, 40)
        Me.lblShopInfo4.TabIndex = 9
        Me.lblShopInfo4.Text = "Selected Shop Info"
        Me.lblShopInfo4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPgShopLineItems
        '
        Me.TabPgShopLineItems.Controls.Add(Me.GroupBox1)
        Me.TabPgShopLineItems.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopLineItems.Name = "TabPgShopLineItems"
        Me.TabPgShopLineItems.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgShopLineItems.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgShopLineItems.TabIndex = 6
        Me.TabPgShopLineItems.Text = "Shop's Line Items"
        Me.TabPgShopLineItems.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdShopLineItms)
        Me.GroupBox1.Controls.Add(Me.UiCtrlGridBar6)
        Me.GroupBox1.Controls.Add(Me.lblShopInfo6)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 512)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grdShopLineItms
        '
        Me.grdShopLineItms.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Picture
        Me.grdShopLineItms.EmptyRows = True
        Me.grdShopLineItms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdShopLineItms.GroupByBoxVisible = False
        Me.grdShopLineItms.Location = New System.Drawing.Point(6, 85)
        Me.grdShopLineItms.Name = "grdShopLineItms"
        Me.grdShopLineItms.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdShopLineItms.Size = New System.Drawing.Size(991, 421)
        Me.grdShopLineItms.TabIndex = 2
        Me.grdShopLineItms.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlGridBar6
        '
        Me.UiCtrlGridBar6.Location = New System.Drawing.Point(5, 51)
        Me.UiCtrlGridBar6.MyGrid = Me.grdShopLineItms
        Me.UiCtrlGridBar6.Name = "UiCtrlGridBar6"
        Me.UiCtrlGridBar6.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar6.TabIndex = 1
        '
        'lblShopInfo6
        '
        Me.lblShopInfo6.BackColor = System.Drawing.Color.Transparent
        Me.lblShopInfo6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShopInfo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopInfo6.Location = New System.Drawing.Point(2, 8)
        Me.lblShopInfo6.Name = "lblShopInfo6"
        Me.lblShopInfo6.Size = New System.Drawing.Size(1000, 40)
        Me.lblShopInfo6.TabIndex = 0
        Me.lblShopInfo6.Text = "Selected Shop Info"
        Me.lblShopInfo6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPgAllShopList
        '
        Me.TabPgAllShopList.Controls.Add(Me.GroupBox11)
        Me.TabPgAllShopList.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAllShopList.Name = "TabPgAllShopList"
        Me.TabPgAllShopList.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgAllShopList.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgAllShopList.TabIndex = 5
        Me.TabPgAllShopList.Text = "All Shop List"
        Me.TabPgAllShopList.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.GrdAllRecords)
        Me.GroupBox11.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox11.Controls.Add(Me.lblShopInfo5)
        Me.GroupBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox11.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1003, 512)
        Me.GroupBox11.TabIndex = 8
        Me.GroupBox11.TabStop = False
        '
        'GrdAllRecords
        '
        Me.GrdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GrdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Picture
        Me.GrdAllRecords.EmptyRows = True
        Me.GrdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrdAllRecords.GroupByBoxVisible = False
        Me.GrdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GrdAllRecords.Location = New System.Drawing.Point(6, 85)
        Me.GrdAllRecords.Name = "GrdAllRecords"
        Me.GrdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GrdAllRecords.Size = New System.Drawing.Size(991, 421)
        Me.GrdAllRecords.TabIndex = 11
        Me.GrdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(5, 51)
        Me.UiCtrlGridBar1.MyGrid = Me.GrdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar1.TabIndex = 10
        '
        'lblShopInfo5
        '
        Me.lblShopInfo5.BackColor = System.Drawing.Color.Transparent
        Me.lblShopInfo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShopInfo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopInfo5.Location = New System.Drawing.Point(2, 8)
        Me.lblShopInfo5.Name = "lblShopInfo5"
        Me.lblShopInfo5.Size = New System.Drawing.Size(1000, 40)
        Me.lblShopInfo5.TabIndex = 9
        Me.lblShopInfo5.Text = "Selected Shop Info"
        Me.lblShopInfo5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(2, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(1000, 40)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "Label1"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 140)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 15)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Label4"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 111)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 15)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "Label3"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 85)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 15)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Label2"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(114, 137)
        Me.TextBox25.MaxLength = 250
        Me.TextBox25.Multiline = True
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(212, 86)
        Me.TextBox25.TabIndex = 5
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(114, 111)
        Me.TextBox26.MaxLength = 9
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(103, 20)
        Me.TextBox26.TabIndex = 4
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(114, 85)
        Me.TextBox27.MaxLength = 50
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(212, 20)
        Me.TextBox27.TabIndex = 3
        Me.TextBox27.Tag = "IsRequired"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(113, 59)
        Me.TextBox28.MaxLength = 50
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(212, 20)
        Me.TextBox28.TabIndex = 2
        Me.TextBox28.Tag = "IsRequired"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(7, 60)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 15)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Label1"
        '
        'pnlButtonBar
        '
        Me.pnlButtonBar.Controls.Add(Me.btnExit)
        Me.pnlButtonBar.Controls.Add(Me.btnFirst)
        Me.pnlButtonBar.Controls.Add(Me.btnCancel)
        Me.pnlButtonBar.Controls.Add(Me.btnPrevious)
        Me.pnlButtonBar.Controls.Add(Me.btnDelete)
        Me.pnlButtonBar.Controls.Add(Me.btnNext)
        Me.pnlButtonBar.Controls.Add(Me.btnUpdate)
        Me.pnlButtonBar.Controls.Add(Me.btnLast)
        Me.pnlButtonBar.Controls.Add(Me.btnSave)
        Me.pnlButtonBar.Controls.Add(Me.btnNew)
        Me.pnlButtonBar.Location = New System.Drawing.Point(0, 556)
        Me.pnlButtonBar.Name = "pnlButtonBar"
        Me.pnlButtonBar.Size = New System.Drawing.Size(1030, 50)
        Me.pnlButtonBar.TabIndex = 5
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
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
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
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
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
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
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
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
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
        Me.btnNew.Location = New System.Drawing.Point(349, 1)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(7, 120)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 15)
        Me.Label23.TabIndex = 21
        Me.Label23.Text = "City"
        '
        'lvlPriod
        '
        Me.lvlPriod.Location = New System.Drawing.Point(257, 120)
        Me.lvlPriod.Name = "lvlPriod"
        Me.lvlPriod.Size = New System.Drawing.Size(100, 15)
        Me.lvlPriod.TabIndex = 22
        Me.lvlPriod.Text = "Priority"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(7, 146)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(100, 15)
        Me.Label35.TabIndex = 28
        Me.Label35.Text = "Type"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(7, 173)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(100, 15)
        Me.Label36.TabIndex = 29
        Me.Label36.Text = "Opening Date"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(7, 199)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(100, 15)
        Me.Label32.TabIndex = 25
        Me.Label32.Text = "Email"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(257, 225)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 15)
        Me.Label33.TabIndex = 26
        Me.Label33.Text = "Phone2"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Sales Tax #"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 15)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Sale Tax (%)"
        '
        'lblSTRate
        '
        Me.lblSTRate.Location = New System.Drawing.Point(7, 71)
        Me.lblSTRate.Name = "lblSTRate"
        Me.lblSTRate.Size = New System.Drawing.Size(100, 15)
        Me.lblSTRate.TabIndex = 7
        Me.lblSTRate.Text = "Sale Tax (%)"
        '
        'chkSaleTax
        '
        Me.chkSaleTax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaleTax.Location = New System.Drawing.Point(332, 19)
        Me.chkSaleTax.Name = "chkSaleTax"
        Me.chkSaleTax.Size = New System.Drawing.Size(160, 17)
        Me.chkSaleTax.TabIndex = 10
        Me.chkSaleTax.Text = "Print"
        Me.chkSaleTax.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox3.Location = New System.Drawing.Point(332, 69)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(160, 17)
        Me.CheckBox3.TabIndex = 12
        Me.CheckBox3.Text = "Sales Tax Applicable"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'opttemp
        '
        Me.opttemp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.opttemp.Checked = True
        Me.opttemp.Location = New System.Drawing.Point(4, 14)
        Me.opttemp.Margin = New System.Windows.Forms.Padding(0)
        Me.opttemp.Name = "opttemp"
        Me.opttemp.Size = New System.Drawing.Size(129, 17)
        Me.opttemp.TabIndex = 9
        Me.opttemp.TabStop = True
        Me.opttemp.Text = "Company Owned"
        Me.opttemp.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox5.Location = New System.Drawing.Point(6, 38)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(189, 17)
        Me.CheckBox5.TabIndex = 12
        Me.CheckBox5.Text = "Allow New Items in STR Dispatch"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox7.Location = New System.Drawing.Point(6, 84)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(189, 17)
        Me.CheckBox7.TabIndex = 14
        Me.CheckBox7.Text = "Enable Member Card Security"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'txt_Poldisplay2
        '
        Me.txt_Poldisplay2.Location = New System.Drawing.Point(54, 65)
        Me.txt_Poldisplay2.MaxLength = 20
        Me.txt_Poldisplay2.Multiline = True
        Me.txt_Poldisplay2.Name = "txt_Poldisplay2"
        Me.txt_Poldisplay2.Size = New System.Drawing.Size(188, 36)
        Me.txt_Poldisplay2.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(9, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 22)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Line 2"
        '
        'frmDefShop
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.pnlButtonBar)
        Me.Controls.Add(Me.TabShop)
        Me.KeyPreview = True
        Me.Name = "frmDefShop"
        Me.Text = "Shop Definition"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabShop.ResumeLayout(False)
        Me.TabPgShop.ResumeLayout(False)
        Me.TabPgShop.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpMemberShopPrefix.ResumeLayout(False)
        Me.grpMemberShopPrefix.PerformLayout()
        Me.grpOwnership.ResumeLayout(False)
        Me.grpMisc.ResumeLayout(False)
        Me.grp_CustomerDisplay.ResumeLayout(False)
        Me.grp_CustomerDisplay.PerformLayout()
        Me.grpGLAccounts.ResumeLayout(False)
        Me.grpGLAccounts.PerformLayout()
        Me.grpInvoiceOptions.ResumeLayout(False)
        Me.grpInvoiceOptions.PerformLayout()
        CType(Me.txtMins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShopDefinition.ResumeLayout(False)
        Me.grpShopDefinition.PerformLayout()
        Me.TabPgShopEmployees.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.grdShopEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPgShopAccounts.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.grdShopAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgFranchiseDiscount.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.grdFranchiseDiscounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgShopCreditCard.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.grdShopCreditCards, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgShopLineItems.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdShopLineItms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgAllShopList.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.GrdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
