Partial Class frmPurchaseReturnMatrix
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim grdDtlRecords_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim cboPurchaseInv_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPurchaseReturnMatrix))
        Me.TabGRN = New System.Windows.Forms.TabControl()
        Me.TabPgPurchaseOrder = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.txtInvBatchNo = New System.Windows.Forms.TextBox()
        Me.lblInvoiceBatchNo = New System.Windows.Forms.Label()
        Me.txtInvoiceNo = New System.Windows.Forms.TextBox()
        Me.lblInvoiceNo = New System.Windows.Forms.Label()
        Me.txtInvoiceAmount = New System.Windows.Forms.TextBox()
        Me.lblInvoiceAmount = New System.Windows.Forms.Label()
        Me.lblInvoiceDate = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.dtpReturnDate = New System.Windows.Forms.DateTimePicker()
        Me.cboSupplier = New System.Windows.Forms.ComboBox()
        Me.lblSupplier = New System.Windows.Forms.Label()
        Me.txtReturnAmount = New System.Windows.Forms.TextBox()
        Me.txtPurchaseReturnNo = New System.Windows.Forms.TextBox()
        Me.txtBatchNo = New System.Windows.Forms.TextBox()
        Me.lblReturnDate = New System.Windows.Forms.Label()
        Me.lblReturnAmount = New System.Windows.Forms.Label()
        Me.lblPurchaseReturnNo = New System.Windows.Forms.Label()
        Me.lblBatchNo = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdDtlRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.gboxProduct = New System.Windows.Forms.GroupBox()
        Me.cboPurchaseInv = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.lblPurchaseInvNo = New System.Windows.Forms.Label()
        Me.chkProductDetail = New System.Windows.Forms.CheckBox()
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode()
        Me.cboLineItem = New System.Windows.Forms.ComboBox()
        Me.chkKeepFocus = New System.Windows.Forms.CheckBox()
        Me.chkHoldProduct = New System.Windows.Forms.CheckBox()
        Me.lblLineItem = New System.Windows.Forms.Label()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnReportNew = New System.Windows.Forms.Button()
        Me.chkPrintPreview = New System.Windows.Forms.CheckBox()
        Me.btnReport = New System.Windows.Forms.Button()
        Me.chkPrintPrice = New System.Windows.Forms.CheckBox()
        Me.TabpgRecords = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblSupplierRecords = New System.Windows.Forms.Label()
        Me.chkLastClosing = New System.Windows.Forms.CheckBox()
        Me.cboSupplierRecords = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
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
        Me.TabGRN.SuspendLayout()
        Me.TabPgPurchaseOrder.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxProduct.SuspendLayout()
        CType(Me.cboPurchaseInv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.TabpgRecords.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabGRN
        '
        Me.TabGRN.Controls.Add(Me.TabPgPurchaseOrder)
        Me.TabGRN.Controls.Add(Me.TabpgRecords)
        Me.TabGRN.Location = New System.Drawing.Point(0, 0)
        Me.TabGRN.Margin = New System.Windows.Forms.Padding(0)
        Me.TabGRN.Name = "TabGRN"
        Me.TabGRN.Padding = New System.Drawing.Point(0, 0)
        Me.TabGRN.SelectedIndex = 0
        Me.TabGRN.Size = New System.Drawing.Size(1028, 554)
        Me.TabGRN.TabIndex = 1
        '
        'TabPgPurchaseOrder
        '
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox9)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox1)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox2)
        Me.TabPgPurchaseOrder.Controls.Add(Me.gboxProduct)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox5)
        Me.TabPgPurchaseOrder.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPurchaseOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPurchaseOrder.Name = "TabPgPurchaseOrder"
        Me.TabPgPurchaseOrder.Size = New System.Drawing.Size(1020, 528)
        Me.TabPgPurchaseOrder.TabIndex = 0
        Me.TabPgPurchaseOrder.Text = "Purchase Return Matrix"
        Me.TabPgPurchaseOrder.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.dtpDate)
        Me.GroupBox9.Controls.Add(Me.txtInvBatchNo)
        Me.GroupBox9.Controls.Add(Me.lblInvoiceBatchNo)
        Me.GroupBox9.Controls.Add(Me.txtInvoiceNo)
        Me.GroupBox9.Controls.Add(Me.lblInvoiceNo)
        Me.GroupBox9.Controls.Add(Me.txtInvoiceAmount)
        Me.GroupBox9.Controls.Add(Me.lblInvoiceAmount)
        Me.GroupBox9.Controls.Add(Me.lblInvoiceDate)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(690, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(322, 129)
        Me.GroupBox9.TabIndex = 13
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Selected Purchase Invoice"
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(108, 73)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpDate.TabIndex = 2
        Me.dtpDate.Tag = "ReadOnly"
        '
        'txtInvBatchNo
        '
        Me.txtInvBatchNo.Location = New System.Drawing.Point(108, 99)
        Me.txtInvBatchNo.MaxLength = 50
        Me.txtInvBatchNo.Name = "txtInvBatchNo"
        Me.txtInvBatchNo.Size = New System.Drawing.Size(122, 20)
        Me.txtInvBatchNo.TabIndex = 1
        Me.txtInvBatchNo.Tag = "ReadOnly"
        '
        'lblInvoiceBatchNo
        '
        Me.lblInvoiceBatchNo.Location = New System.Drawing.Point(29, 102)
        Me.lblInvoiceBatchNo.Name = "lblInvoiceBatchNo"
        Me.lblInvoiceBatchNo.Size = New System.Drawing.Size(76, 17)
        Me.lblInvoiceBatchNo.TabIndex = 10
        Me.lblInvoiceBatchNo.Text = "Batch No"
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(108, 22)
        Me.txtInvoiceNo.MaxLength = 50
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(122, 20)
        Me.txtInvoiceNo.TabIndex = 1
        Me.txtInvoiceNo.Tag = "ReadOnly"
        '
        'lblInvoiceNo
        '
        Me.lblInvoiceNo.Location = New System.Drawing.Point(26, 24)
        Me.lblInvoiceNo.Name = "lblInvoiceNo"
        Me.lblInvoiceNo.Size = New System.Drawing.Size(90, 19)
        Me.lblInvoiceNo.TabIndex = 10
        Me.lblInvoiceNo.Text = "Invoice No"
        '
        'txtInvoiceAmount
        '
        Me.txtInvoiceAmount.Location = New System.Drawing.Point(108, 48)
        Me.txtInvoiceAmount.MaxLength = 50
        Me.txtInvoiceAmount.Name = "txtInvoiceAmount"
        Me.txtInvoiceAmount.Size = New System.Drawing.Size(122, 20)
        Me.txtInvoiceAmount.TabIndex = 1
        Me.txtInvoiceAmount.Tag = "ReadOnly"
        Me.txtInvoiceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInvoiceAmount
        '
        Me.lblInvoiceAmount.Location = New System.Drawing.Point(26, 50)
        Me.lblInvoiceAmount.Name = "lblInvoiceAmount"
        Me.lblInvoiceAmount.Size = New System.Drawing.Size(90, 19)
        Me.lblInvoiceAmount.TabIndex = 10
        Me.lblInvoiceAmount.Text = "Invoice Amount"
        '
        'lblInvoiceDate
        '
        Me.lblInvoiceDate.Location = New System.Drawing.Point(29, 77)
        Me.lblInvoiceDate.Name = "lblInvoiceDate"
        Me.lblInvoiceDate.Size = New System.Drawing.Size(32, 15)
        Me.lblInvoiceDate.TabIndex = 10
        Me.lblInvoiceDate.Text = "Date"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.dtpReturnDate)
        Me.GroupBox1.Controls.Add(Me.cboSupplier)
        Me.GroupBox1.Controls.Add(Me.lblSupplier)
        Me.GroupBox1.Controls.Add(Me.txtReturnAmount)
        Me.GroupBox1.Controls.Add(Me.txtPurchaseReturnNo)
        Me.GroupBox1.Controls.Add(Me.txtBatchNo)
        Me.GroupBox1.Controls.Add(Me.lblReturnDate)
        Me.GroupBox1.Controls.Add(Me.lblReturnAmount)
        Me.GroupBox1.Controls.Add(Me.lblPurchaseReturnNo)
        Me.GroupBox1.Controls.Add(Me.lblBatchNo)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(677, 129)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(359, 79)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(80, 15)
        Me.lblComments.TabIndex = 21
        Me.lblComments.Text = "Comments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(468, 76)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(153, 41)
        Me.txtComments.TabIndex = 20
        '
        'dtpReturnDate
        '
        Me.dtpReturnDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpReturnDate.Location = New System.Drawing.Point(81, 75)
        Me.dtpReturnDate.Name = "dtpReturnDate"
        Me.dtpReturnDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpReturnDate.TabIndex = 2
        '
        'cboSupplier
        '
        Me.cboSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboSupplier.FormattingEnabled = True
        Me.cboSupplier.Location = New System.Drawing.Point(81, 22)
        Me.cboSupplier.Name = "cboSupplier"
        Me.cboSupplier.Size = New System.Drawing.Size(212, 21)
        Me.cboSupplier.TabIndex = 0
        '
        'lblSupplier
        '
        Me.lblSupplier.Location = New System.Drawing.Point(24, 25)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(55, 15)
        Me.lblSupplier.TabIndex = 19
        Me.lblSupplier.Text = "Supplier"
        '
        'txtReturnAmount
        '
        Me.txtReturnAmount.Location = New System.Drawing.Point(468, 49)
        Me.txtReturnAmount.MaxLength = 50
        Me.txtReturnAmount.Name = "txtReturnAmount"
        Me.txtReturnAmount.Size = New System.Drawing.Size(153, 20)
        Me.txtReturnAmount.TabIndex = 1
        Me.txtReturnAmount.Tag = "ReadOnly"
        Me.txtReturnAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPurchaseReturnNo
        '
        Me.txtPurchaseReturnNo.Location = New System.Drawing.Point(468, 22)
        Me.txtPurchaseReturnNo.MaxLength = 10
        Me.txtPurchaseReturnNo.Name = "txtPurchaseReturnNo"
        Me.txtPurchaseReturnNo.Size = New System.Drawing.Size(153, 20)
        Me.txtPurchaseReturnNo.TabIndex = 1
        Me.txtPurchaseReturnNo.Tag = "IsRequired"
        '
        'txtBatchNo
        '
        Me.txtBatchNo.Location = New System.Drawing.Point(81, 49)
        Me.txtBatchNo.MaxLength = 50
        Me.txtBatchNo.Name = "txtBatchNo"
        Me.txtBatchNo.Size = New System.Drawing.Size(212, 20)
        Me.txtBatchNo.TabIndex = 1
        Me.txtBatchNo.Tag = "ReadOnly"
        '
        'lblReturnDate
        '
        Me.lblReturnDate.Location = New System.Drawing.Point(24, 79)
        Me.lblReturnDate.Name = "lblReturnDate"
        Me.lblReturnDate.Size = New System.Drawing.Size(35, 15)
        Me.lblReturnDate.TabIndex = 10
        Me.lblReturnDate.Text = "Date"
        '
        'lblReturnAmount
        '
        Me.lblReturnAmount.Location = New System.Drawing.Point(359, 52)
        Me.lblReturnAmount.Name = "lblReturnAmount"
        Me.lblReturnAmount.Size = New System.Drawing.Size(100, 15)
        Me.lblReturnAmount.TabIndex = 10
        Me.lblReturnAmount.Text = "Return Amount"
        '
        'lblPurchaseReturnNo
        '
        Me.lblPurchaseReturnNo.Location = New System.Drawing.Point(359, 25)
        Me.lblPurchaseReturnNo.Name = "lblPurchaseReturnNo"
        Me.lblPurchaseReturnNo.Size = New System.Drawing.Size(112, 17)
        Me.lblPurchaseReturnNo.TabIndex = 10
        Me.lblPurchaseReturnNo.Text = "Purchase Return No"
        '
        'lblBatchNo
        '
        Me.lblBatchNo.Location = New System.Drawing.Point(24, 52)
        Me.lblBatchNo.Name = "lblBatchNo"
        Me.lblBatchNo.Size = New System.Drawing.Size(55, 14)
        Me.lblBatchNo.TabIndex = 10
        Me.lblBatchNo.Text = "Batch No"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdDtlRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 246)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1005, 278)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'grdDtlRecords
        '
        Me.grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        grdDtlRecords_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.grdDtlRecords.DesignTimeLayout = grdDtlRecords_DesignTimeLayout
        Me.grdDtlRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDtlRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdDtlRecords.GroupByBoxVisible = False
        Me.grdDtlRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDtlRecords.Location = New System.Drawing.Point(6, 50)
        Me.grdDtlRecords.Name = "grdDtlRecords"
        Me.grdDtlRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDtlRecords.ShowErrors = False
        Me.grdDtlRecords.Size = New System.Drawing.Size(993, 220)
        Me.grdDtlRecords.TabIndex = 4
        Me.grdDtlRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdDtlRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBar1.MyGrid = Me.grdDtlRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(993, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'gboxProduct
        '
        Me.gboxProduct.Controls.Add(Me.cboPurchaseInv)
        Me.gboxProduct.Controls.Add(Me.lblPurchaseInvNo)
        Me.gboxProduct.Controls.Add(Me.chkProductDetail)
        Me.gboxProduct.Controls.Add(Me.uiCtrlProductCode)
        Me.gboxProduct.Controls.Add(Me.chkKeepFocus)
        Me.gboxProduct.Controls.Add(Me.chkHoldProduct)
        Me.gboxProduct.Controls.Add(Me.cboLineItem)
        Me.gboxProduct.Controls.Add(Me.lblLineItem)
        Me.gboxProduct.Controls.Add(Me.lblProduct)
        Me.gboxProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gboxProduct.Location = New System.Drawing.Point(8, 138)
        Me.gboxProduct.Name = "gboxProduct"
        Me.gboxProduct.Size = New System.Drawing.Size(523, 102)
        Me.gboxProduct.TabIndex = 1
        Me.gboxProduct.TabStop = False
        '
        'cboPurchaseInv
        '
        cboPurchaseInv_DesignTimeLayout.LayoutString = resources.GetString("cboPurchaseInv_DesignTimeLayout.LayoutString")
        Me.cboPurchaseInv.DesignTimeLayout = cboPurchaseInv_DesignTimeLayout
        Me.cboPurchaseInv.Location = New System.Drawing.Point(140, 75)
        Me.cboPurchaseInv.Name = "cboPurchaseInv"
        Me.cboPurchaseInv.SelectedIndex = -1
        Me.cboPurchaseInv.SelectedItem = Nothing
        Me.cboPurchaseInv.Size = New System.Drawing.Size(215, 20)
        Me.cboPurchaseInv.TabIndex = 22
        Me.cboPurchaseInv.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'lblPurchaseInvNo
        '
        Me.lblPurchaseInvNo.Location = New System.Drawing.Point(8, 76)
        Me.lblPurchaseInvNo.Name = "lblPurchaseInvNo"
        Me.lblPurchaseInvNo.Size = New System.Drawing.Size(115, 19)
        Me.lblPurchaseInvNo.TabIndex = 21
        Me.lblPurchaseInvNo.Text = "Purchase Invoice No"
        '
        'chkProductDetail
        '
        Me.chkProductDetail.AutoSize = True
        Me.chkProductDetail.Location = New System.Drawing.Point(362, 61)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(123, 17)
        Me.chkProductDetail.TabIndex = 0
        Me.chkProductDetail.Text = "Show Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'uiCtrlProductCode
        '
        Me.uiCtrlProductCode.AllowHold = False
        Me.uiCtrlProductCode.AllowiWeightBarCodeScanning = False
        Me.uiCtrlProductCode.ApplyLineItemFilter = True
        Me.uiCtrlProductCode.ClearAfterSelection = True
        Me.uiCtrlProductCode.CombinitionCode = ""
        Me.uiCtrlProductCode.CombinitionID = 0
        Me.uiCtrlProductCode.CombinitionName = ""
        Me.uiCtrlProductCode.CostPrice = 0.0R
        Me.uiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.uiCtrlProductCode.EditMask = Nothing
        Me.uiCtrlProductCode.FilterByLineItemCombo = Me.cboLineItem
        Me.uiCtrlProductCode.IsNewRecord = False
        Me.uiCtrlProductCode.KeepFocus = False
        Me.uiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.uiCtrlProductCode.LineItemID = 0
        Me.uiCtrlProductCode.LineItemName = ""
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(140, 49)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = False
        Me.uiCtrlProductCode.Price = 0.0R
        Me.uiCtrlProductCode.ProductCode = ""
        Me.uiCtrlProductCode.ProductCombinitionID = 0
        Me.uiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductID = 0
        Me.uiCtrlProductCode.ProductItemID = 0
        Me.uiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.uiCtrlProductCode.SessionQty = 0.0R
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(170, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.uiCtrlProductCode.Stock = 0.0R
        Me.uiCtrlProductCode.TabIndex = 1
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.UsingForSessions = False
        Me.uiCtrlProductCode.VAT = 0.0R
        Me.uiCtrlProductCode.VatType = ""
        Me.uiCtrlProductCode.VatValue = 0.0R
        Me.uiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'cboLineItem
        '
        Me.cboLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineItem.FormattingEnabled = True
        Me.cboLineItem.Location = New System.Drawing.Point(140, 22)
        Me.cboLineItem.Name = "cboLineItem"
        Me.cboLineItem.Size = New System.Drawing.Size(170, 21)
        Me.cboLineItem.TabIndex = 0
        '
        'chkKeepFocus
        '
        Me.chkKeepFocus.AutoSize = True
        Me.chkKeepFocus.Location = New System.Drawing.Point(362, 21)
        Me.chkKeepFocus.Name = "chkKeepFocus"
        Me.chkKeepFocus.Size = New System.Drawing.Size(83, 17)
        Me.chkKeepFocus.TabIndex = 4
        Me.chkKeepFocus.Text = "Keep Focus"
        Me.chkKeepFocus.UseVisualStyleBackColor = True
        '
        'chkHoldProduct
        '
        Me.chkHoldProduct.AutoSize = True
        Me.chkHoldProduct.Location = New System.Drawing.Point(362, 41)
        Me.chkHoldProduct.Name = "chkHoldProduct"
        Me.chkHoldProduct.Size = New System.Drawing.Size(113, 17)
        Me.chkHoldProduct.TabIndex = 3
        Me.chkHoldProduct.Text = "Hold Product Help"
        Me.chkHoldProduct.UseVisualStyleBackColor = True
        '
        'lblLineItem
        '
        Me.lblLineItem.Location = New System.Drawing.Point(8, 25)
        Me.lblLineItem.Name = "lblLineItem"
        Me.lblLineItem.Size = New System.Drawing.Size(100, 15)
        Me.lblLineItem.TabIndex = 10
        Me.lblLineItem.Text = "Line Item"
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(8, 50)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(100, 15)
        Me.lblProduct.TabIndex = 10
        Me.lblProduct.Text = "Product Code"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnReportNew)
        Me.GroupBox5.Controls.Add(Me.chkPrintPreview)
        Me.GroupBox5.Controls.Add(Me.btnReport)
        Me.GroupBox5.Controls.Add(Me.chkPrintPrice)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(537, 138)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(470, 102)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'btnReportNew
        '
        Me.btnReportNew.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnReportNew.Image = CType(resources.GetObject("btnReportNew.Image"), System.Drawing.Image)
        Me.btnReportNew.Location = New System.Drawing.Point(154, 27)
        Me.btnReportNew.Name = "btnReportNew"
        Me.btnReportNew.Size = New System.Drawing.Size(38, 32)
        Me.btnReportNew.TabIndex = 11
        Me.btnReportNew.Tag = "HideText"
        Me.btnReportNew.UseVisualStyleBackColor = True
        '
        'chkPrintPreview
        '
        Me.chkPrintPreview.AutoSize = True
        Me.chkPrintPreview.Checked = True
        Me.chkPrintPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrintPreview.Location = New System.Drawing.Point(6, 28)
        Me.chkPrintPreview.Name = "chkPrintPreview"
        Me.chkPrintPreview.Size = New System.Drawing.Size(88, 17)
        Me.chkPrintPreview.TabIndex = 2
        Me.chkPrintPreview.Text = "Print Preview"
        Me.chkPrintPreview.UseVisualStyleBackColor = True
        '
        'btnReport
        '
        Me.btnReport.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnReport.Image = CType(resources.GetObject("btnReport.Image"), System.Drawing.Image)
        Me.btnReport.Location = New System.Drawing.Point(110, 27)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(38, 32)
        Me.btnReport.TabIndex = 11
        Me.btnReport.Tag = "HideText"
        Me.btnReport.UseVisualStyleBackColor = True
        '
        'chkPrintPrice
        '
        Me.chkPrintPrice.AutoSize = True
        Me.chkPrintPrice.Location = New System.Drawing.Point(6, 44)
        Me.chkPrintPrice.Name = "chkPrintPrice"
        Me.chkPrintPrice.Size = New System.Drawing.Size(104, 17)
        Me.chkPrintPrice.TabIndex = 2
        Me.chkPrintPrice.Text = "Print Retail Price"
        Me.chkPrintPrice.UseVisualStyleBackColor = True
        '
        'TabpgRecords
        '
        Me.TabpgRecords.Controls.Add(Me.GroupBox6)
        Me.TabpgRecords.Controls.Add(Me.GroupBox7)
        Me.TabpgRecords.Location = New System.Drawing.Point(4, 22)
        Me.TabpgRecords.Name = "TabpgRecords"
        Me.TabpgRecords.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpgRecords.Size = New System.Drawing.Size(1020, 528)
        Me.TabpgRecords.TabIndex = 1
        Me.TabpgRecords.Text = "Records"
        Me.TabpgRecords.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblSupplierRecords)
        Me.GroupBox6.Controls.Add(Me.chkLastClosing)
        Me.GroupBox6.Controls.Add(Me.cboSupplierRecords)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1006, 79)
        Me.GroupBox6.TabIndex = 13
        Me.GroupBox6.TabStop = False
        '
        'lblSupplierRecords
        '
        Me.lblSupplierRecords.AutoSize = True
        Me.lblSupplierRecords.Location = New System.Drawing.Point(16, 20)
        Me.lblSupplierRecords.Name = "lblSupplierRecords"
        Me.lblSupplierRecords.Size = New System.Drawing.Size(45, 13)
        Me.lblSupplierRecords.TabIndex = 32
        Me.lblSupplierRecords.Text = "Supplier"
        '
        'chkLastClosing
        '
        Me.chkLastClosing.AutoSize = True
        Me.chkLastClosing.Location = New System.Drawing.Point(67, 44)
        Me.chkLastClosing.Name = "chkLastClosing"
        Me.chkLastClosing.Size = New System.Drawing.Size(188, 17)
        Me.chkLastClosing.TabIndex = 3
        Me.chkLastClosing.Text = "Display Records After Last Closing"
        Me.chkLastClosing.UseVisualStyleBackColor = True
        '
        'cboSupplierRecords
        '
        Me.cboSupplierRecords.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSupplierRecords.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboSupplierRecords.FormattingEnabled = True
        Me.cboSupplierRecords.Location = New System.Drawing.Point(67, 17)
        Me.cboSupplierRecords.Name = "cboSupplierRecords"
        Me.cboSupplierRecords.Size = New System.Drawing.Size(188, 21)
        Me.cboSupplierRecords.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkShowAll)
        Me.GroupBox7.Controls.Add(Me.grdAllRecords)
        Me.GroupBox7.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(8, 91)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(996, 438)
        Me.GroupBox7.TabIndex = 11
        Me.GroupBox7.TabStop = False
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Checked = True
        Me.chkShowAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowAll.Location = New System.Drawing.Point(806, 19)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(183, 17)
        Me.chkShowAll.TabIndex = 8
        Me.chkShowAll.Text = "Show Assembly Purchase Return"
        Me.chkShowAll.UseVisualStyleBackColor = True
        Me.chkShowAll.Visible = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 392)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(796, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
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
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 14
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
        'frmPurchaseReturnMatrix
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabGRN)
        Me.Name = "frmPurchaseReturnMatrix"
        Me.Text = "Purchase Return Matrix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TabGRN.ResumeLayout(False)
        Me.TabPgPurchaseOrder.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxProduct.ResumeLayout(False)
        Me.gboxProduct.PerformLayout()
        CType(Me.cboPurchaseInv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabpgRecords.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
