Partial Class frmPOMatrix
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabPOMatrix = New System.Windows.Forms.TabControl()
        Me.TabPgCriteria = New System.Windows.Forms.TabPage()
        Me.cmbLineItems = New System.Windows.Forms.ComboBox()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lstShops = New Zenbevel.uiListControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstCodes = New Zenbevel.uiListControl()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.UiCtrlAddSupplier1 = New Zenbevel.uiCtrlAddSupplier()
        Me.cmbVendors = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstLineItems = New System.Windows.Forms.ListBox()
        Me.TabpgResult = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.grpPONo = New System.Windows.Forms.GroupBox()
        Me.txtPoNo = New System.Windows.Forms.TextBox()
        Me.grpAddProduct = New System.Windows.Forms.GroupBox()
        Me.txtProduct = New Zenbevel.uiCtrlProductCode()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.dtpDeliveryDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.dtpIssueDate = New System.Windows.Forms.DateTimePicker()
        Me.grpPrintOption = New System.Windows.Forms.GroupBox()
        Me.btnPrintCR = New System.Windows.Forms.Button()
        Me.chkShowProductPrice = New System.Windows.Forms.CheckBox()
        Me.chkShowProductPicture = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnHideShow = New System.Windows.Forms.Button()
        Me.grdResults = New Janus.Windows.GridEX.GridEX()
        Me.chkShowProductDetail = New System.Windows.Forms.CheckBox()
        Me.UiCtrlGridBarResults = New Zenbevel.uiCtrlGridBar()
        Me.TabPgTransactions = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.grdAll = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBarAll = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.chkViewAll = New System.Windows.Forms.CheckBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.cmbSupplier = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpAllDates = New System.Windows.Forms.GroupBox()
        Me.chkAllDates = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpFirst = New System.Windows.Forms.DateTimePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UiCtrlScreenLock1 = New Zenbevel.uiCtrlScreenLock()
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
        Me.chkHoldProduct = New System.Windows.Forms.CheckBox()
        Me.TabPOMatrix.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabpgResult.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpPONo.SuspendLayout()
        Me.grpAddProduct.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.grpPrintOption.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgTransactions.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.grdAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.grpAllDates.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPOMatrix
        '
        Me.TabPOMatrix.Controls.Add(Me.TabPgCriteria)
        Me.TabPOMatrix.Controls.Add(Me.TabpgResult)
        Me.TabPOMatrix.Controls.Add(Me.TabPgTransactions)
        Me.TabPOMatrix.Location = New System.Drawing.Point(3, 0)
        Me.TabPOMatrix.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPOMatrix.Name = "TabPOMatrix"
        Me.TabPOMatrix.Padding = New System.Drawing.Point(0, 0)
        Me.TabPOMatrix.SelectedIndex = 0
        Me.TabPOMatrix.Size = New System.Drawing.Size(1028, 556)
        Me.TabPOMatrix.TabIndex = 0
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.cmbLineItems)
        Me.TabPgCriteria.Controls.Add(Me.btnMoveNext)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox5)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox2)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox4)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'cmbLineItems
        '
        Me.cmbLineItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineItems.FormattingEnabled = True
        Me.cmbLineItems.Location = New System.Drawing.Point(818, 502)
        Me.cmbLineItems.Name = "cmbLineItems"
        Me.cmbLineItems.Size = New System.Drawing.Size(64, 21)
        Me.cmbLineItems.TabIndex = 1
        Me.cmbLineItems.Visible = False
        '
        'btnMoveNext
        '
        Me.btnMoveNext.Location = New System.Drawing.Point(658, 482)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(154, 41)
        Me.btnMoveNext.TabIndex = 5
        Me.btnMoveNext.Tag = ""
        Me.btnMoveNext.Text = "Move Next >>>>"
        Me.btnMoveNext.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lstShops)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(658, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(358, 449)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        '
        'lstShops
        '
        Me.lstShops.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShops.BackColor = System.Drawing.Color.Transparent
        Me.lstShops.disableWhenChecked = False
        Me.lstShops.HeadingLabelName = Nothing
        Me.lstShops.HeadingText = "Shops Info"
        Me.lstShops.Location = New System.Drawing.Point(8, 13)
        Me.lstShops.Name = "lstShops"
        Me.lstShops.ShopOwnerID = Nothing
        Me.lstShops.ShowAddNewButton = False
        Me.lstShops.ShowInverse = True
        Me.lstShops.ShowMagnifierButton = False
        Me.lstShops.ShowNoCheck = False
        Me.lstShops.ShowResetAllButton = False
        Me.lstShops.ShowSelectall = True
        Me.lstShops.Size = New System.Drawing.Size(343, 430)
        Me.lstShops.TabIndex = 0
        Me.lstShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstCodes)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(279, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(373, 449)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'lstCodes
        '
        Me.lstCodes.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCodes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCodes.BackColor = System.Drawing.Color.Transparent
        Me.lstCodes.disableWhenChecked = False
        Me.lstCodes.HeadingLabelName = Nothing
        Me.lstCodes.HeadingText = "Products Info"
        Me.lstCodes.Location = New System.Drawing.Point(6, 13)
        Me.lstCodes.Name = "lstCodes"
        Me.lstCodes.ShopOwnerID = Nothing
        Me.lstCodes.ShowAddNewButton = False
        Me.lstCodes.ShowInverse = True
        Me.lstCodes.ShowMagnifierButton = True
        Me.lstCodes.ShowNoCheck = False
        Me.lstCodes.ShowResetAllButton = True
        Me.lstCodes.ShowSelectall = True
        Me.lstCodes.Size = New System.Drawing.Size(360, 426)
        Me.lstCodes.TabIndex = 0
        Me.lstCodes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.txtAddress)
        Me.GroupBox4.Location = New System.Drawing.Point(279, 458)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(373, 65)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Destination Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(9, 18)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(357, 41)
        Me.txtAddress.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.UiCtrlAddSupplier1)
        Me.GroupBox3.Controls.Add(Me.cmbVendors)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 458)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(265, 65)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vendors Option"
        '
        'UiCtrlAddSupplier1
        '
        Me.UiCtrlAddSupplier1.Location = New System.Drawing.Point(235, 29)
        Me.UiCtrlAddSupplier1.Name = "UiCtrlAddSupplier1"
        Me.UiCtrlAddSupplier1.Size = New System.Drawing.Size(20, 20)
        Me.UiCtrlAddSupplier1.SupplierCombo = Me.cmbVendors
        Me.UiCtrlAddSupplier1.TabIndex = 21
        '
        'cmbVendors
        '
        Me.cmbVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbVendors.FormattingEnabled = True
        Me.cmbVendors.Location = New System.Drawing.Point(6, 29)
        Me.cmbVendors.Name = "cmbVendors"
        Me.cmbVendors.Size = New System.Drawing.Size(224, 21)
        Me.cmbVendors.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstLineItems)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(265, 449)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Line Items"
        '
        'lstLineItems
        '
        Me.lstLineItems.FormattingEnabled = True
        Me.lstLineItems.Location = New System.Drawing.Point(6, 17)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.Size = New System.Drawing.Size(250, 420)
        Me.lstLineItems.TabIndex = 0
        '
        'TabpgResult
        '
        Me.TabpgResult.Controls.Add(Me.GroupBox6)
        Me.TabpgResult.Controls.Add(Me.GroupBox7)
        Me.TabpgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabpgResult.Name = "TabpgResult"
        Me.TabpgResult.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpgResult.Size = New System.Drawing.Size(1020, 530)
        Me.TabpgResult.TabIndex = 1
        Me.TabpgResult.Text = "Results"
        Me.TabpgResult.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.grpPONo)
        Me.GroupBox6.Controls.Add(Me.grpAddProduct)
        Me.GroupBox6.Controls.Add(Me.GroupBox10)
        Me.GroupBox6.Controls.Add(Me.GroupBox9)
        Me.GroupBox6.Controls.Add(Me.GroupBox8)
        Me.GroupBox6.Controls.Add(Me.grpPrintOption)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1006, 110)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Purchase Order"
        '
        'grpPONo
        '
        Me.grpPONo.Controls.Add(Me.txtPoNo)
        Me.grpPONo.Location = New System.Drawing.Point(482, 19)
        Me.grpPONo.Name = "grpPONo"
        Me.grpPONo.Size = New System.Drawing.Size(117, 80)
        Me.grpPONo.TabIndex = 4
        Me.grpPONo.TabStop = False
        Me.grpPONo.Text = "PO No."
        Me.grpPONo.Visible = False
        '
        'txtPoNo
        '
        Me.txtPoNo.Enabled = False
        Me.txtPoNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoNo.Location = New System.Drawing.Point(8, 22)
        Me.txtPoNo.Multiline = True
        Me.txtPoNo.Name = "txtPoNo"
        Me.txtPoNo.ReadOnly = True
        Me.txtPoNo.Size = New System.Drawing.Size(100, 42)
        Me.txtPoNo.TabIndex = 5
        Me.txtPoNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpAddProduct
        '
        Me.grpAddProduct.Controls.Add(Me.chkHoldProduct)
        Me.grpAddProduct.Controls.Add(Me.txtProduct)
        Me.grpAddProduct.Location = New System.Drawing.Point(6, 65)
        Me.grpAddProduct.Name = "grpAddProduct"
        Me.grpAddProduct.Size = New System.Drawing.Size(264, 41)
        Me.grpAddProduct.TabIndex = 2
        Me.grpAddProduct.TabStop = False
        Me.grpAddProduct.Text = "Add Product"
        '
        'txtProduct
        '
        Me.txtProduct.AllowHold = False
        Me.txtProduct.AllowiWeightBarCodeScanning = False
        Me.txtProduct.ApplyLineItemFilter = False
        Me.txtProduct.ClearAfterSelection = True
        Me.txtProduct.CombinitionCode = ""
        Me.txtProduct.CombinitionID = 0
        Me.txtProduct.CombinitionName = ""
        Me.txtProduct.CostPrice = 0.0R
        Me.txtProduct.CustomerBarCodeEnabled = False
        Me.txtProduct.EditMask = ""
        Me.txtProduct.FilterByLineItemCombo = Me.cmbLineItems
        Me.txtProduct.IsNewRecord = False
        Me.txtProduct.KeepFocus = True
        Me.txtProduct.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProduct.LastSelectedLineItem = Nothing
        Me.txtProduct.LineItemID = 0
        Me.txtProduct.LineItemName = ""
        Me.txtProduct.Location = New System.Drawing.Point(7, 16)
        Me.txtProduct.Name = "txtProduct"
        Me.txtProduct.NewMode = False
        Me.txtProduct.Price = 0.0R
        Me.txtProduct.ProductCode = ""
        Me.txtProduct.ProductCombinitionID = 0
        Me.txtProduct.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProduct.ProductID = 0
        Me.txtProduct.ProductItemID = 0
        Me.txtProduct.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProduct.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProduct.SessionQty = 0.0R
        Me.txtProduct.Size = New System.Drawing.Size(183, 20)
        Me.txtProduct.SizeCode = ""
        Me.txtProduct.SizeID = 0
        Me.txtProduct.SizeName = ""
        Me.txtProduct.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProduct.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtProduct.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtProduct.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtProduct.Stock = 0.0R
        Me.txtProduct.TabIndex = 0
        Me.txtProduct.Tag = ""
        Me.txtProduct.UsingForSessions = False
        Me.txtProduct.VAT = 0.0R
        Me.txtProduct.VatType = ""
        Me.txtProduct.VatValue = 0.0R
        Me.txtProduct.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtRefNo)
        Me.GroupBox10.Location = New System.Drawing.Point(276, 65)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(200, 41)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Ref. No"
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(7, 14)
        Me.txtRefNo.MaxLength = 50
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(187, 20)
        Me.txtRefNo.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.dtpDeliveryDate)
        Me.GroupBox9.Location = New System.Drawing.Point(276, 18)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(200, 41)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Delivery Date"
        '
        'dtpDeliveryDate
        '
        Me.dtpDeliveryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeliveryDate.Location = New System.Drawing.Point(37, 15)
        Me.dtpDeliveryDate.Name = "dtpDeliveryDate"
        Me.dtpDeliveryDate.Size = New System.Drawing.Size(114, 20)
        Me.dtpDeliveryDate.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.dtpIssueDate)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(264, 41)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "IssueDate"
        '
        'dtpIssueDate
        '
        Me.dtpIssueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpIssueDate.Location = New System.Drawing.Point(36, 15)
        Me.dtpIssueDate.Name = "dtpIssueDate"
        Me.dtpIssueDate.Size = New System.Drawing.Size(114, 20)
        Me.dtpIssueDate.TabIndex = 0
        '
        'grpPrintOption
        '
        Me.grpPrintOption.Controls.Add(Me.btnPrintCR)
        Me.grpPrintOption.Controls.Add(Me.chkShowProductPrice)
        Me.grpPrintOption.Controls.Add(Me.chkShowProductPicture)
        Me.grpPrintOption.Location = New System.Drawing.Point(605, 19)
        Me.grpPrintOption.Name = "grpPrintOption"
        Me.grpPrintOption.Size = New System.Drawing.Size(204, 80)
        Me.grpPrintOption.TabIndex = 4
        Me.grpPrintOption.TabStop = False
        '
        'btnPrintCR
        '
        Me.btnPrintCR.ImageKey = "(none)"
        Me.btnPrintCR.Location = New System.Drawing.Point(147, 22)
        Me.btnPrintCR.Name = "btnPrintCR"
        Me.btnPrintCR.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintCR.TabIndex = 10
        Me.btnPrintCR.Tag = "HideText"
        Me.btnPrintCR.Text = " "
        Me.btnPrintCR.UseVisualStyleBackColor = True
        '
        'chkShowProductPrice
        '
        Me.chkShowProductPrice.AutoSize = True
        Me.chkShowProductPrice.ForeColor = System.Drawing.Color.Blue
        Me.chkShowProductPrice.Location = New System.Drawing.Point(12, 47)
        Me.chkShowProductPrice.Name = "chkShowProductPrice"
        Me.chkShowProductPrice.Size = New System.Drawing.Size(120, 17)
        Me.chkShowProductPrice.TabIndex = 1
        Me.chkShowProductPrice.Text = "Show Product Price"
        Me.chkShowProductPrice.UseVisualStyleBackColor = True
        '
        'chkShowProductPicture
        '
        Me.chkShowProductPicture.AutoSize = True
        Me.chkShowProductPicture.ForeColor = System.Drawing.Color.Red
        Me.chkShowProductPicture.Location = New System.Drawing.Point(12, 24)
        Me.chkShowProductPicture.Name = "chkShowProductPicture"
        Me.chkShowProductPicture.Size = New System.Drawing.Size(129, 17)
        Me.chkShowProductPicture.TabIndex = 0
        Me.chkShowProductPicture.Text = "Show Product Picture"
        Me.chkShowProductPicture.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnHideShow)
        Me.GroupBox7.Controls.Add(Me.grdResults)
        Me.GroupBox7.Controls.Add(Me.chkShowProductDetail)
        Me.GroupBox7.Controls.Add(Me.UiCtrlGridBarResults)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(8, 122)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1006, 407)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Purchase Order Detail"
        '
        'btnHideShow
        '
        Me.btnHideShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHideShow.Location = New System.Drawing.Point(6, 19)
        Me.btnHideShow.Name = "btnHideShow"
        Me.btnHideShow.Size = New System.Drawing.Size(75, 25)
        Me.btnHideShow.TabIndex = 0
        Me.btnHideShow.Text = "Hide 0"
        Me.btnHideShow.UseVisualStyleBackColor = True
        '
        'grdResults
        '
        Me.grdResults.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdResults.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdResults.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdResults.GroupByBoxVisible = False
        Me.grdResults.Location = New System.Drawing.Point(6, 50)
        Me.grdResults.Name = "grdResults"
        Me.grdResults.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdResults.Size = New System.Drawing.Size(993, 351)
        Me.grdResults.TabIndex = 2
        Me.grdResults.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'chkShowProductDetail
        '
        Me.chkShowProductDetail.AutoSize = True
        Me.chkShowProductDetail.Checked = True
        Me.chkShowProductDetail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowProductDetail.Location = New System.Drawing.Point(153, -1)
        Me.chkShowProductDetail.Name = "chkShowProductDetail"
        Me.chkShowProductDetail.Size = New System.Drawing.Size(123, 17)
        Me.chkShowProductDetail.TabIndex = 1
        Me.chkShowProductDetail.Text = "Show Product Detail"
        Me.chkShowProductDetail.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBarResults
        '
        Me.UiCtrlGridBarResults.Location = New System.Drawing.Point(80, 19)
        Me.UiCtrlGridBarResults.MyGrid = Me.grdResults
        Me.UiCtrlGridBarResults.Name = "UiCtrlGridBarResults"
        Me.UiCtrlGridBarResults.Size = New System.Drawing.Size(920, 25)
        Me.UiCtrlGridBarResults.TabIndex = 1
        '
        'TabPgTransactions
        '
        Me.TabPgTransactions.Controls.Add(Me.GroupBox17)
        Me.TabPgTransactions.Controls.Add(Me.GroupBox15)
        Me.TabPgTransactions.Location = New System.Drawing.Point(4, 22)
        Me.TabPgTransactions.Name = "TabPgTransactions"
        Me.TabPgTransactions.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgTransactions.TabIndex = 2
        Me.TabPgTransactions.Text = "Transactions"
        Me.TabPgTransactions.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.grdAll)
        Me.GroupBox17.Controls.Add(Me.UiCtrlGridBarAll)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(5, 105)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1006, 422)
        Me.GroupBox17.TabIndex = 1
        Me.GroupBox17.TabStop = False
        '
        'grdAll
        '
        Me.grdAll.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdAll.GroupByBoxVisible = False
        Me.grdAll.Location = New System.Drawing.Point(6, 50)
        Me.grdAll.Name = "grdAll"
        Me.grdAll.Size = New System.Drawing.Size(993, 366)
        Me.grdAll.TabIndex = 1
        '
        'UiCtrlGridBarAll
        '
        Me.UiCtrlGridBarAll.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBarAll.MyGrid = Me.grdAll
        Me.UiCtrlGridBarAll.Name = "UiCtrlGridBarAll"
        Me.UiCtrlGridBarAll.Size = New System.Drawing.Size(995, 25)
        Me.UiCtrlGridBarAll.TabIndex = 0
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox15.Controls.Add(Me.chkViewAll)
        Me.GroupBox15.Controls.Add(Me.GroupBox16)
        Me.GroupBox15.Controls.Add(Me.grpAllDates)
        Me.GroupBox15.Location = New System.Drawing.Point(5, 7)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(1011, 92)
        Me.GroupBox15.TabIndex = 0
        Me.GroupBox15.TabStop = False
        '
        'chkViewAll
        '
        Me.chkViewAll.AutoSize = True
        Me.chkViewAll.Location = New System.Drawing.Point(939, 66)
        Me.chkViewAll.Name = "chkViewAll"
        Me.chkViewAll.Size = New System.Drawing.Size(63, 17)
        Me.chkViewAll.TabIndex = 2
        Me.chkViewAll.Text = "View All"
        Me.chkViewAll.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox16.Controls.Add(Me.cmbSupplier)
        Me.GroupBox16.Controls.Add(Me.Label4)
        Me.GroupBox16.Location = New System.Drawing.Point(277, 11)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(265, 72)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.TabStop = False
        '
        'cmbSupplier
        '
        Me.cmbSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbSupplier.FormattingEnabled = True
        Me.cmbSupplier.Location = New System.Drawing.Point(9, 35)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(250, 21)
        Me.cmbSupplier.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Supplier Name"
        '
        'grpAllDates
        '
        Me.grpAllDates.BackColor = System.Drawing.SystemColors.Control
        Me.grpAllDates.Controls.Add(Me.chkAllDates)
        Me.grpAllDates.Controls.Add(Me.Label3)
        Me.grpAllDates.Controls.Add(Me.Label2)
        Me.grpAllDates.Controls.Add(Me.dtpEnd)
        Me.grpAllDates.Controls.Add(Me.Label1)
        Me.grpAllDates.Controls.Add(Me.dtpFirst)
        Me.grpAllDates.Location = New System.Drawing.Point(6, 11)
        Me.grpAllDates.Name = "grpAllDates"
        Me.grpAllDates.Size = New System.Drawing.Size(265, 72)
        Me.grpAllDates.TabIndex = 0
        Me.grpAllDates.TabStop = False
        '
        'chkAllDates
        '
        Me.chkAllDates.AutoSize = True
        Me.chkAllDates.Location = New System.Drawing.Point(12, -1)
        Me.chkAllDates.Name = "chkAllDates"
        Me.chkAllDates.Size = New System.Drawing.Size(63, 17)
        Me.chkAllDates.TabIndex = 0
        Me.chkAllDates.Text = "All Date"
        Me.chkAllDates.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(124, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "_"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(146, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "End Date"
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = "dd/MMM/yyyy"
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(143, 36)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(113, 20)
        Me.dtpEnd.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "First Date"
        '
        'dtpFirst
        '
        Me.dtpFirst.CustomFormat = "dd/MMM/yyyy"
        Me.dtpFirst.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFirst.Location = New System.Drawing.Point(6, 36)
        Me.dtpFirst.Name = "dtpFirst"
        Me.dtpFirst.Size = New System.Drawing.Size(113, 20)
        Me.dtpFirst.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UiCtrlScreenLock1)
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
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
        '
        'UiCtrlScreenLock1
        '
        Me.UiCtrlScreenLock1.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
        Me.UiCtrlScreenLock1.Location = New System.Drawing.Point(905, 2)
        Me.UiCtrlScreenLock1.Name = "UiCtrlScreenLock1"
        Me.UiCtrlScreenLock1.Size = New System.Drawing.Size(54, 44)
        Me.UiCtrlScreenLock1.TabIndex = 44
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Enabled = False
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Enabled = False
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Enabled = False
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'chkHoldProduct
        '
        Me.chkHoldProduct.AutoSize = True
        Me.chkHoldProduct.Location = New System.Drawing.Point(210, 18)
        Me.chkHoldProduct.Name = "chkHoldProduct"
        Me.chkHoldProduct.Size = New System.Drawing.Size(48, 17)
        Me.chkHoldProduct.TabIndex = 5
        Me.chkHoldProduct.Text = "Hold"
        Me.chkHoldProduct.UseVisualStyleBackColor = True
        '
        'frmPOMatrix
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1026, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabPOMatrix)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "frmPOMatrix"
        Me.Text = "Purchase Order Matrix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabPOMatrix.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabpgResult.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.grpPONo.ResumeLayout(False)
        Me.grpPONo.PerformLayout()
        Me.grpAddProduct.ResumeLayout(False)
        Me.grpAddProduct.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.grpPrintOption.ResumeLayout(False)
        Me.grpPrintOption.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.grdResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgTransactions.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.grdAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.grpAllDates.ResumeLayout(False)
        Me.grpAllDates.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
