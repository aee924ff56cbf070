Partial Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPurchaseOrder))
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.TabPurchaseOrder = New System.Windows.Forms.TabControl
        Me.TabPgPurchaseOrder = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkPOStatus = New System.Windows.Forms.CheckBox
        Me.chkProductDetail = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chk_Munfacturer = New System.Windows.Forms.CheckBox
        Me.grpSearchLoader = New System.Windows.Forms.GroupBox
        Me.btnCancelSearch = New System.Windows.Forms.Button
        Me.btnExecute = New System.Windows.Forms.Button
        Me.UiCtrlReportCriteria1 = New Zenbevel.uiCtrlReportCriteria
        Me.grdDtlRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.gboxProduct = New System.Windows.Forms.GroupBox
        Me.btnCriteriaLoader = New System.Windows.Forms.Button
        Me.btnAddProduct = New System.Windows.Forms.Button
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.chkKeepFocus = New System.Windows.Forms.CheckBox
        Me.chkHoldProduct = New System.Windows.Forms.CheckBox
        Me.lblProduct = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.rptPONew = New System.Windows.Forms.Button
        Me.btnPrintPONew = New System.Windows.Forms.Button
        Me.btnPrintPO = New System.Windows.Forms.Button
        Me.ChkProductPicture = New System.Windows.Forms.CheckBox
        Me.chkProductPrice = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.lblPONo = New System.Windows.Forms.Label
        Me.txtPONo = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btn_LoadProducts = New System.Windows.Forms.Button
        Me.UiCtrlAddSupplier1 = New Zenbevel.uiCtrlAddSupplier
        Me.gboxLevel = New System.Windows.Forms.GroupBox
        Me.btn_GenerateOrder = New System.Windows.Forms.Button
        Me.rdo_None = New System.Windows.Forms.RadioButton
        Me.rdo_Sale = New System.Windows.Forms.RadioButton
        Me.rdoMax = New System.Windows.Forms.RadioButton
        Me.rdoMin = New System.Windows.Forms.RadioButton
        Me.rdoOptimal = New System.Windows.Forms.RadioButton
        Me.dtpDeliveryDate = New System.Windows.Forms.DateTimePicker
        Me.dtpIssueDate = New System.Windows.Forms.DateTimePicker
        Me.cboSupplier = New System.Windows.Forms.ComboBox
        Me.lblSupplier = New System.Windows.Forms.Label
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.lblDeliveryDate = New System.Windows.Forms.Label
        Me.lblIssueDate = New System.Windows.Forms.Label
        Me.lblRefNo = New System.Windows.Forms.Label
        Me.TabpgRecords = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.cboSupplierRecords = New System.Windows.Forms.ComboBox
        Me.lblSupplierRecords = New System.Windows.Forms.Label
        Me.chkViewAll = New System.Windows.Forms.CheckBox
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.lblLastDate = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UiCtrlScreenLock1 = New Zenbevel.uiCtrlScreenLock
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.dtpLastDate = New System.Windows.Forms.DateTimePicker
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker
        Me.TabPurchaseOrder.SuspendLayout()
        Me.TabPgPurchaseOrder.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpSearchLoader.SuspendLayout()
        CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxProduct.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gboxLevel.SuspendLayout()
        Me.TabpgRecords.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 6
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 7
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'TabPurchaseOrder
        '
        Me.TabPurchaseOrder.Controls.Add(Me.TabPgPurchaseOrder)
        Me.TabPurchaseOrder.Controls.Add(Me.TabpgRecords)
        Me.TabPurchaseOrder.Location = New System.Drawing.Point(0, -1)
        Me.TabPurchaseOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPurchaseOrder.Name = "TabPurchaseOrder"
        Me.TabPurchaseOrder.Padding = New System.Drawing.Point(0, 0)
        Me.TabPurchaseOrder.SelectedIndex = 0
        Me.TabPurchaseOrder.Size = New System.Drawing.Size(1028, 556)
        Me.TabPurchaseOrder.TabIndex = 0
        '
        'TabPgPurchaseOrder
        '
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox3)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox2)
        Me.TabPgPurchaseOrder.Controls.Add(Me.gboxProduct)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox5)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox4)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox1)
        Me.TabPgPurchaseOrder.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPurchaseOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPurchaseOrder.Name = "TabPgPurchaseOrder"
        Me.TabPgPurchaseOrder.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgPurchaseOrder.TabIndex = 0
        Me.TabPgPurchaseOrder.Text = "Purchase Order"
        Me.TabPgPurchaseOrder.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkPOStatus)
        Me.GroupBox3.Controls.Add(Me.chkProductDetail)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(851, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 101)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        '
        'chkPOStatus
        '
        Me.chkPOStatus.Location = New System.Drawing.Point(6, 52)
        Me.chkPOStatus.Name = "chkPOStatus"
        Me.chkPOStatus.Size = New System.Drawing.Size(141, 18)
        Me.chkPOStatus.TabIndex = 3
        Me.chkPOStatus.Text = "Close PO Status"
        Me.chkPOStatus.UseVisualStyleBackColor = True
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(6, 29)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(142, 17)
        Me.chkProductDetail.TabIndex = 2
        Me.chkProductDetail.Text = "Show Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chk_Munfacturer)
        Me.GroupBox2.Controls.Add(Me.grpSearchLoader)
        Me.GroupBox2.Controls.Add(Me.grdDtlRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 213)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 314)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'chk_Munfacturer
        '
        Me.chk_Munfacturer.Location = New System.Drawing.Point(826, 14)
        Me.chk_Munfacturer.Name = "chk_Munfacturer"
        Me.chk_Munfacturer.Size = New System.Drawing.Size(152, 19)
        Me.chk_Munfacturer.TabIndex = 22
        Me.chk_Munfacturer.Text = "Group On Manfacturer"
        Me.chk_Munfacturer.UseVisualStyleBackColor = True
        '
        'grpSearchLoader
        '
        Me.grpSearchLoader.Controls.Add(Me.btnCancelSearch)
        Me.grpSearchLoader.Controls.Add(Me.btnExecute)
        Me.grpSearchLoader.Controls.Add(Me.UiCtrlReportCriteria1)
        Me.grpSearchLoader.Location = New System.Drawing.Point(77, 10)
        Me.grpSearchLoader.Name = "grpSearchLoader"
        Me.grpSearchLoader.Size = New System.Drawing.Size(759, 328)
        Me.grpSearchLoader.TabIndex = 21
        Me.grpSearchLoader.TabStop = False
        Me.grpSearchLoader.Visible = False
        '
        'btnCancelSearch
        '
        Me.btnCancelSearch.Location = New System.Drawing.Point(709, 15)
        Me.btnCancelSearch.Name = "btnCancelSearch"
        Me.btnCancelSearch.Size = New System.Drawing.Size(48, 48)
        Me.btnCancelSearch.TabIndex = 10
        Me.btnCancelSearch.Tag = "HideText"
        Me.btnCancelSearch.Text = " "
        Me.btnCancelSearch.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(474, 15)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(48, 48)
        Me.btnExecute.TabIndex = 9
        Me.btnExecute.Tag = "HideText"
        Me.btnExecute.Text = " "
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'UiCtrlReportCriteria1
        '
        Me.UiCtrlReportCriteria1.BackColor = System.Drawing.Color.Transparent
        Me.UiCtrlReportCriteria1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiCtrlReportCriteria1.Location = New System.Drawing.Point(3, 16)
        Me.UiCtrlReportCriteria1.Name = "UiCtrlReportCriteria1"
        Me.UiCtrlReportCriteria1.Size = New System.Drawing.Size(753, 309)
        Me.UiCtrlReportCriteria1.TabIndex = 0
        Me.UiCtrlReportCriteria1.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'grdDtlRecords
        '
        Me.grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDtlRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Default
        Me.grdDtlRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdDtlRecords.GroupByBoxVisible = False
        Me.grdDtlRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDtlRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdDtlRecords.Name = "grdDtlRecords"
        Me.grdDtlRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDtlRecords.Size = New System.Drawing.Size(986, 271)
        Me.grdDtlRecords.TabIndex = 4
        Me.grdDtlRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdDtlRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdDtlRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(816, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'gboxProduct
        '
        Me.gboxProduct.Controls.Add(Me.btnCriteriaLoader)
        Me.gboxProduct.Controls.Add(Me.btnAddProduct)
        Me.gboxProduct.Controls.Add(Me.uiCtrlProductCode)
        Me.gboxProduct.Controls.Add(Me.chkKeepFocus)
        Me.gboxProduct.Controls.Add(Me.chkHoldProduct)
        Me.gboxProduct.Controls.Add(Me.lblProduct)
        Me.gboxProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gboxProduct.Location = New System.Drawing.Point(9, 155)
        Me.gboxProduct.Name = "gboxProduct"
        Me.gboxProduct.Size = New System.Drawing.Size(677, 52)
        Me.gboxProduct.TabIndex = 1
        Me.gboxProduct.TabStop = False
        '
        'btnCriteriaLoader
        '
        Me.btnCriteriaLoader.Image = CType(resources.GetObject("btnCriteriaLoader.Image"), System.Drawing.Image)
        Me.btnCriteriaLoader.Location = New System.Drawing.Point(359, 11)
        Me.btnCriteriaLoader.Name = "btnCriteriaLoader"
        Me.btnCriteriaLoader.Size = New System.Drawing.Size(36, 30)
        Me.btnCriteriaLoader.TabIndex = 19
        Me.btnCriteriaLoader.Tag = "HideText"
        Me.btnCriteriaLoader.UseVisualStyleBackColor = True
        '
        'btnAddProduct
        '
        Me.btnAddProduct.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddProduct.BackgroundImage = CType(resources.GetObject("btnAddProduct.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProduct.ImageKey = "Help.ico"
        Me.btnAddProduct.Location = New System.Drawing.Point(333, 16)
        Me.btnAddProduct.Name = "btnAddProduct"
        Me.btnAddProduct.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProduct.TabIndex = 12
        Me.btnAddProduct.TabStop = False
        Me.btnAddProduct.Tag = "HideText"
        Me.btnAddProduct.Text = " F"
        Me.btnAddProduct.UseVisualStyleBackColor = True
        '
        'uiCtrlProductCode
        '
        Me.uiCtrlProductCode.AllowHold = False
        Me.uiCtrlProductCode.AllowiWeightBarCodeScanning = False
        Me.uiCtrlProductCode.ApplyLineItemFilter = False
        Me.uiCtrlProductCode.ClearAfterSelection = True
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
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(118, 16)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = False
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
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(213, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.uiCtrlProductCode.Stock = 0
        Me.uiCtrlProductCode.TabIndex = 0
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.UsingForSessions = False
        Me.uiCtrlProductCode.VAT = 0
        Me.uiCtrlProductCode.VatType = ""
        Me.uiCtrlProductCode.VatValue = 0
        Me.uiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'chkKeepFocus
        '
        Me.chkKeepFocus.AutoSize = True
        Me.chkKeepFocus.Location = New System.Drawing.Point(573, 19)
        Me.chkKeepFocus.Name = "chkKeepFocus"
        Me.chkKeepFocus.Size = New System.Drawing.Size(83, 17)
        Me.chkKeepFocus.TabIndex = 2
        Me.chkKeepFocus.Text = "Keep Focus"
        Me.chkKeepFocus.UseVisualStyleBackColor = True
        '
        'chkHoldProduct
        '
        Me.chkHoldProduct.AutoSize = True
        Me.chkHoldProduct.Location = New System.Drawing.Point(444, 19)
        Me.chkHoldProduct.Name = "chkHoldProduct"
        Me.chkHoldProduct.Size = New System.Drawing.Size(113, 17)
        Me.chkHoldProduct.TabIndex = 1
        Me.chkHoldProduct.Text = "Hold Product Help"
        Me.chkHoldProduct.UseVisualStyleBackColor = True
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(12, 17)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(100, 15)
        Me.lblProduct.TabIndex = 10
        Me.lblProduct.Text = "Product Code"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rptPONew)
        Me.GroupBox5.Controls.Add(Me.btnPrintPONew)
        Me.GroupBox5.Controls.Add(Me.btnPrintPO)
        Me.GroupBox5.Controls.Add(Me.ChkProductPicture)
        Me.GroupBox5.Controls.Add(Me.chkProductPrice)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(692, 113)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(313, 94)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'rptPONew
        '
        Me.rptPONew.Location = New System.Drawing.Point(230, 26)
        Me.rptPONew.Name = "rptPONew"
        Me.rptPONew.Size = New System.Drawing.Size(48, 48)
        Me.rptPONew.TabIndex = 60
        Me.rptPONew.Tag = "HideText"
        Me.rptPONew.Text = " "
        Me.rptPONew.UseVisualStyleBackColor = True
        '
        'btnPrintPONew
        '
        Me.btnPrintPONew.Location = New System.Drawing.Point(179, 26)
        Me.btnPrintPONew.Name = "btnPrintPONew"
        Me.btnPrintPONew.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintPONew.TabIndex = 59
        Me.btnPrintPONew.Tag = "HideText"
        Me.btnPrintPONew.Text = " "
        Me.btnPrintPONew.UseVisualStyleBackColor = True
        '
        'btnPrintPO
        '
        Me.btnPrintPO.Location = New System.Drawing.Point(130, 26)
        Me.btnPrintPO.Name = "btnPrintPO"
        Me.btnPrintPO.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintPO.TabIndex = 58
        Me.btnPrintPO.Tag = "HideText"
        Me.btnPrintPO.Text = " "
        Me.btnPrintPO.UseVisualStyleBackColor = True
        '
        'ChkProductPicture
        '
        Me.ChkProductPicture.Location = New System.Drawing.Point(10, 49)
        Me.ChkProductPicture.Name = "ChkProductPicture"
        Me.ChkProductPicture.Size = New System.Drawing.Size(152, 19)
        Me.ChkProductPicture.TabIndex = 1
        Me.ChkProductPicture.Text = "Print Product Picture"
        Me.ChkProductPicture.UseVisualStyleBackColor = True
        '
        'chkProductPrice
        '
        Me.chkProductPrice.Location = New System.Drawing.Point(10, 26)
        Me.chkProductPrice.Name = "chkProductPrice"
        Me.chkProductPrice.Size = New System.Drawing.Size(149, 19)
        Me.chkProductPrice.TabIndex = 0
        Me.chkProductPrice.Text = "Print Product Price"
        Me.chkProductPrice.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblCode)
        Me.GroupBox4.Controls.Add(Me.lblPONo)
        Me.GroupBox4.Controls.Add(Me.txtPONo)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(692, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(153, 101)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selected Product Code"
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(6, 25)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(141, 26)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "000000-000-000"
        '
        'lblPONo
        '
        Me.lblPONo.Location = New System.Drawing.Point(7, 65)
        Me.lblPONo.Name = "lblPONo"
        Me.lblPONo.Size = New System.Drawing.Size(59, 17)
        Me.lblPONo.TabIndex = 18
        Me.lblPONo.Text = "PO No."
        '
        'txtPONo
        '
        Me.txtPONo.Location = New System.Drawing.Point(72, 62)
        Me.txtPONo.MaxLength = 50
        Me.txtPONo.Name = "txtPONo"
        Me.txtPONo.Size = New System.Drawing.Size(75, 20)
        Me.txtPONo.TabIndex = 12
        Me.txtPONo.Tag = "ReadOnly"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_LoadProducts)
        Me.GroupBox1.Controls.Add(Me.UiCtrlAddSupplier1)
        Me.GroupBox1.Controls.Add(Me.gboxLevel)
        Me.GroupBox1.Controls.Add(Me.dtpDeliveryDate)
        Me.GroupBox1.Controls.Add(Me.dtpIssueDate)
        Me.GroupBox1.Controls.Add(Me.cboSupplier)
        Me.GroupBox1.Controls.Add(Me.lblSupplier)
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.txtAddress)
        Me.GroupBox1.Controls.Add(Me.txtRefNo)
        Me.GroupBox1.Controls.Add(Me.lblDeliveryDate)
        Me.GroupBox1.Controls.Add(Me.lblIssueDate)
        Me.GroupBox1.Controls.Add(Me.lblRefNo)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(677, 143)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btn_LoadProducts
        '
        Me.btn_LoadProducts.Location = New System.Drawing.Point(246, 73)
        Me.btn_LoadProducts.Name = "btn_LoadProducts"
        Me.btn_LoadProducts.Size = New System.Drawing.Size(84, 47)
        Me.btn_LoadProducts.TabIndex = 21
        Me.btn_LoadProducts.Text = "Load Products"
        Me.btn_LoadProducts.UseVisualStyleBackColor = True
        '
        'UiCtrlAddSupplier1
        '
        Me.UiCtrlAddSupplier1.Location = New System.Drawing.Point(331, 21)
        Me.UiCtrlAddSupplier1.Name = "UiCtrlAddSupplier1"
        Me.UiCtrlAddSupplier1.Size = New System.Drawing.Size(20, 20)
        Me.UiCtrlAddSupplier1.SupplierCombo = Nothing
        Me.UiCtrlAddSupplier1.TabIndex = 20
        '
        'gboxLevel
        '
        Me.gboxLevel.Controls.Add(Me.btn_GenerateOrder)
        Me.gboxLevel.Controls.Add(Me.rdo_None)
        Me.gboxLevel.Controls.Add(Me.rdo_Sale)
        Me.gboxLevel.Controls.Add(Me.rdoMax)
        Me.gboxLevel.Controls.Add(Me.rdoMin)
        Me.gboxLevel.Controls.Add(Me.rdoOptimal)
        Me.gboxLevel.Location = New System.Drawing.Point(336, 70)
        Me.gboxLevel.Name = "gboxLevel"
        Me.gboxLevel.Size = New System.Drawing.Size(332, 67)
        Me.gboxLevel.TabIndex = 5
        Me.gboxLevel.TabStop = False
        Me.gboxLevel.Text = "By Inventory Level And Sale"
        '
        'btn_GenerateOrder
        '
        Me.btn_GenerateOrder.Location = New System.Drawing.Point(205, 39)
        Me.btn_GenerateOrder.Name = "btn_GenerateOrder"
        Me.btn_GenerateOrder.Size = New System.Drawing.Size(117, 23)
        Me.btn_GenerateOrder.TabIndex = 5
        Me.btn_GenerateOrder.Text = "Generate order"
        Me.btn_GenerateOrder.UseVisualStyleBackColor = True
        '
        'rdo_None
        '
        Me.rdo_None.AutoSize = True
        Me.rdo_None.Location = New System.Drawing.Point(280, 19)
        Me.rdo_None.Name = "rdo_None"
        Me.rdo_None.Size = New System.Drawing.Size(51, 17)
        Me.rdo_None.TabIndex = 4
        Me.rdo_None.TabStop = True
        Me.rdo_None.Text = "None"
        Me.rdo_None.UseVisualStyleBackColor = True
        '
        'rdo_Sale
        '
        Me.rdo_Sale.AutoSize = True
        Me.rdo_Sale.Location = New System.Drawing.Point(219, 19)
        Me.rdo_Sale.Name = "rdo_Sale"
        Me.rdo_Sale.Size = New System.Drawing.Size(46, 17)
        Me.rdo_Sale.TabIndex = 3
        Me.rdo_Sale.TabStop = True
        Me.rdo_Sale.Text = "Sale"
        Me.rdo_Sale.UseVisualStyleBackColor = True
        '
        'rdoMax
        '
        Me.rdoMax.AutoSize = True
        Me.rdoMax.Location = New System.Drawing.Point(155, 19)
        Me.rdoMax.Name = "rdoMax"
        Me.rdoMax.Size = New System.Drawing.Size(45, 17)
        Me.rdoMax.TabIndex = 2
        Me.rdoMax.TabStop = True
        Me.rdoMax.Text = "Max"
        Me.rdoMax.UseVisualStyleBackColor = True
        '
        'rdoMin
        '
        Me.rdoMin.AutoSize = True
        Me.rdoMin.Checked = True
        Me.rdoMin.Location = New System.Drawing.Point(11, 19)
        Me.rdoMin.Name = "rdoMin"
        Me.rdoMin.Size = New System.Drawing.Size(42, 17)
        Me.rdoMin.TabIndex = 0
        Me.rdoMin.TabStop = True
        Me.rdoMin.Text = "Min"
        Me.rdoMin.UseVisualStyleBackColor = True
        '
        'rdoOptimal
        '
        Me.rdoOptimal.AutoSize = True
        Me.rdoOptimal.Location = New System.Drawing.Point(70, 19)
        Me.rdoOptimal.Name = "rdoOptimal"
        Me.rdoOptimal.Size = New System.Drawing.Size(60, 17)
        Me.rdoOptimal.TabIndex = 1
        Me.rdoOptimal.TabStop = True
        Me.rdoOptimal.Text = "Optimal"
        Me.rdoOptimal.UseVisualStyleBackColor = True
        '
        'dtpDeliveryDate
        '
        Me.dtpDeliveryDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDeliveryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeliveryDate.Location = New System.Drawing.Point(118, 100)
        Me.dtpDeliveryDate.Name = "dtpDeliveryDate"
        Me.dtpDeliveryDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpDeliveryDate.TabIndex = 3
        '
        'dtpIssueDate
        '
        Me.dtpIssueDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpIssueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpIssueDate.Location = New System.Drawing.Point(118, 74)
        Me.dtpIssueDate.Name = "dtpIssueDate"
        Me.dtpIssueDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpIssueDate.TabIndex = 2
        '
        'cboSupplier
        '
        Me.cboSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboSupplier.FormattingEnabled = True
        Me.cboSupplier.Location = New System.Drawing.Point(118, 21)
        Me.cboSupplier.Name = "cboSupplier"
        Me.cboSupplier.Size = New System.Drawing.Size(212, 21)
        Me.cboSupplier.TabIndex = 0
        '
        'lblSupplier
        '
        Me.lblSupplier.Location = New System.Drawing.Point(12, 21)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(100, 15)
        Me.lblSupplier.TabIndex = 19
        Me.lblSupplier.Text = "Supplier"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(358, 21)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(80, 15)
        Me.lblAddress.TabIndex = 18
        Me.lblAddress.Text = "Dest: Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(444, 24)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(212, 41)
        Me.txtAddress.TabIndex = 4
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(118, 48)
        Me.txtRefNo.MaxLength = 50
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(212, 20)
        Me.txtRefNo.TabIndex = 1
        Me.txtRefNo.Tag = ""
        '
        'lblDeliveryDate
        '
        Me.lblDeliveryDate.Location = New System.Drawing.Point(12, 104)
        Me.lblDeliveryDate.Name = "lblDeliveryDate"
        Me.lblDeliveryDate.Size = New System.Drawing.Size(100, 15)
        Me.lblDeliveryDate.TabIndex = 10
        Me.lblDeliveryDate.Text = "Delivery Date"
        '
        'lblIssueDate
        '
        Me.lblIssueDate.Location = New System.Drawing.Point(12, 79)
        Me.lblIssueDate.Name = "lblIssueDate"
        Me.lblIssueDate.Size = New System.Drawing.Size(100, 15)
        Me.lblIssueDate.TabIndex = 10
        Me.lblIssueDate.Text = "Issue Date"
        '
        'lblRefNo
        '
        Me.lblRefNo.Location = New System.Drawing.Point(12, 51)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(100, 15)
        Me.lblRefNo.TabIndex = 10
        Me.lblRefNo.Text = "Reference No."
        '
        'TabpgRecords
        '
        Me.TabpgRecords.Controls.Add(Me.GroupBox6)
        Me.TabpgRecords.Controls.Add(Me.GroupBox7)
        Me.TabpgRecords.Location = New System.Drawing.Point(4, 22)
        Me.TabpgRecords.Name = "TabpgRecords"
        Me.TabpgRecords.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpgRecords.Size = New System.Drawing.Size(1020, 530)
        Me.TabpgRecords.TabIndex = 1
        Me.TabpgRecords.Text = "Records"
        Me.TabpgRecords.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnSearch)
        Me.GroupBox6.Controls.Add(Me.cboSupplierRecords)
        Me.GroupBox6.Controls.Add(Me.lblSupplierRecords)
        Me.GroupBox6.Controls.Add(Me.chkViewAll)
        Me.GroupBox6.Controls.Add(Me.dtpLastDate)
        Me.GroupBox6.Controls.Add(Me.dtpStartDate)
        Me.GroupBox6.Controls.Add(Me.lblStartDate)
        Me.GroupBox6.Controls.Add(Me.lblLastDate)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1006, 144)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(264, 49)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(67, 46)
        Me.btnSearch.TabIndex = 34
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'cboSupplierRecords
        '
        Me.cboSupplierRecords.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSupplierRecords.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboSupplierRecords.FormattingEnabled = True
        Me.cboSupplierRecords.Location = New System.Drawing.Point(119, 17)
        Me.cboSupplierRecords.Name = "cboSupplierRecords"
        Me.cboSupplierRecords.Size = New System.Drawing.Size(212, 21)
        Me.cboSupplierRecords.TabIndex = 33
        '
        'lblSupplierRecords
        '
        Me.lblSupplierRecords.Location = New System.Drawing.Point(13, 23)
        Me.lblSupplierRecords.Name = "lblSupplierRecords"
        Me.lblSupplierRecords.Size = New System.Drawing.Size(64, 15)
        Me.lblSupplierRecords.TabIndex = 32
        Me.lblSupplierRecords.Text = "Supplier"
        '
        'chkViewAll
        '
        Me.chkViewAll.Location = New System.Drawing.Point(119, 101)
        Me.chkViewAll.Name = "chkViewAll"
        Me.chkViewAll.Size = New System.Drawing.Size(212, 18)
        Me.chkViewAll.TabIndex = 3
        Me.chkViewAll.Text = "View All"
        Me.chkViewAll.UseVisualStyleBackColor = True
        '
        'lblStartDate
        '
        Me.lblStartDate.Location = New System.Drawing.Point(13, 53)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(64, 20)
        Me.lblStartDate.TabIndex = 28
        Me.lblStartDate.Text = "Start Date"
        '
        'lblLastDate
        '
        Me.lblLastDate.Location = New System.Drawing.Point(13, 79)
        Me.lblLastDate.Name = "lblLastDate"
        Me.lblLastDate.Size = New System.Drawing.Size(75, 16)
        Me.lblLastDate.TabIndex = 27
        Me.lblLastDate.Text = "Last Date"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.grdAllRecords)
        Me.GroupBox7.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(8, 156)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(996, 373)
        Me.GroupBox7.TabIndex = 11
        Me.GroupBox7.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Default
        Me.grdAllRecords.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNextColumn
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 327)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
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
        Me.Panel1.TabIndex = 10
        '
        'UiCtrlScreenLock1
        '
        Me.UiCtrlScreenLock1.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
        Me.UiCtrlScreenLock1.Location = New System.Drawing.Point(905, 2)
        Me.UiCtrlScreenLock1.Name = "UiCtrlScreenLock1"
        Me.UiCtrlScreenLock1.Size = New System.Drawing.Size(54, 44)
        Me.UiCtrlScreenLock1.TabIndex = 43
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 8
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 9
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 1
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'dtpLastDate
        '
        Me.dtpLastDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpLastDate.Location = New System.Drawing.Point(119, 75)
        Me.dtpLastDate.Name = "dtpLastDate"
        Me.dtpLastDate.ShowCheckBox = True
        Me.dtpLastDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpLastDate.TabIndex = 2
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(119, 49)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.ShowCheckBox = True
        Me.dtpStartDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpStartDate.TabIndex = 1
        '
        'frmPurchaseOrder
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1030, 746)
        Me.Controls.Add(Me.TabPurchaseOrder)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmPurchaseOrder"
        Me.Text = "Purchase Order"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabPurchaseOrder.ResumeLayout(False)
        Me.TabPgPurchaseOrder.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpSearchLoader.ResumeLayout(False)
        CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxProduct.ResumeLayout(False)
        Me.gboxProduct.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gboxLevel.ResumeLayout(False)
        Me.gboxLevel.PerformLayout()
        Me.TabpgRecords.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
