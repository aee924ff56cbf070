Partial Class frmGRN
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGRN))
        Dim GrdDtlRecordsDesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim cboPODesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.pnlMain = New System.Windows.Forms.Panel()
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
        Me.TabpgRecords = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rdbBoth = New System.Windows.Forms.RadioButton()
        Me.optCredit = New System.Windows.Forms.RadioButton()
        Me.optCash = New System.Windows.Forms.RadioButton()
        Me.txtInvNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtBatchFrom = New System.Windows.Forms.TextBox()
        Me.txtBatchTo = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dtpInvTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpInvFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblSupplierRecords = New System.Windows.Forms.Label()
        Me.chkLastClosing = New System.Windows.Forms.CheckBox()
        Me.cboSupplierRecords = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.TabPgPurchaseOrder = New System.Windows.Forms.TabPage()
        Me.btnNewReport = New System.Windows.Forms.Button()
        Me.chkSequance = New System.Windows.Forms.CheckBox()
        Me.lblBarCodeTemplate = New System.Windows.Forms.Label()
        Me.ddlbarcodes = New System.Windows.Forms.ComboBox()
        Me.btnGenerateBarcode = New System.Windows.Forms.Button()
        Me.btnReportNew = New System.Windows.Forms.Button()
        Me.btnReport = New System.Windows.Forms.Button()
        Me.chkPrintPrice = New System.Windows.Forms.CheckBox()
        Me.chkPrintPreview = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Retailprice_Panel = New System.Windows.Forms.Panel()
        Me.lbl_CurrentPrecentage = New System.Windows.Forms.Label()
        Me.lbl_RetailPricePrecentage = New System.Windows.Forms.Label()
        Me.txt_Percentage = New System.Windows.Forms.TextBox()
        Me.btnClearQty = New System.Windows.Forms.Button()
        Me.grdDtlRecords = New Janus.Windows.GridEX.GridEX()
        Me.btnRates = New System.Windows.Forms.Button()
        Me.gboxProduct = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAddProduct = New System.Windows.Forms.Button()
        Me.cboPO = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.chkKeepFocus = New System.Windows.Forms.CheckBox()
        Me.chkHoldProduct = New System.Windows.Forms.CheckBox()
        Me.lblPO = New System.Windows.Forms.Label()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkProductDetail = New System.Windows.Forms.CheckBox()
        Me.chkDiscount = New System.Windows.Forms.CheckBox()
        Me.chkFOC = New System.Windows.Forms.CheckBox()
        Me.chkPOHistory = New System.Windows.Forms.CheckBox()
        Me.chkConversionDetail = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnApplySalesTax = New System.Windows.Forms.Button()
        Me.btnApplyDiscount = New System.Windows.Forms.Button()
        Me.cboSupplier = New System.Windows.Forms.ComboBox()
        Me.rdoCredit = New System.Windows.Forms.RadioButton()
        Me.rdoCash = New System.Windows.Forms.RadioButton()
        Me.dtpDueDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSupplier = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtTotalAmount = New System.Windows.Forms.TextBox()
        Me.txtSalesTax = New System.Windows.Forms.TextBox()
        Me.txtFreightExpense = New System.Windows.Forms.TextBox()
        Me.txtBillNo = New System.Windows.Forms.TextBox()
        Me.txtSalesTaxPercent = New System.Windows.Forms.TextBox()
        Me.txtLoadingExpense = New System.Windows.Forms.TextBox()
        Me.txtAdjustmentAmount = New System.Windows.Forms.TextBox()
        Me.txtInvoiceAmount = New System.Windows.Forms.TextBox()
        Me.txtOtherExpense = New System.Windows.Forms.TextBox()
        Me.txtInvoiceNo = New System.Windows.Forms.TextBox()
        Me.txtBatchNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblIssueDate = New System.Windows.Forms.Label()
        Me.lblRefNo = New System.Windows.Forms.Label()
        Me.btnHelpForKeys = New System.Windows.Forms.Button()
        Me.TabGRN = New System.Windows.Forms.TabControl()
        Me.Pnlhead = New System.Windows.Forms.Panel()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.UiCtrlSessions1 = New Zenbevel.uiCtrlSessions()
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode()
        Me.UiCtrlAddSupplier1 = New Zenbevel.uiCtrlAddSupplier()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.UiCtrlScreenLock1 = New Zenbevel.uiCtrlScreenLock()
        Me.pnlMain.SuspendLayout()
        Me.TabpgRecords.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgPurchaseOrder.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Retailprice_Panel.SuspendLayout()
        CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxProduct.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cboPO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabGRN.SuspendLayout()
        Me.Pnlhead.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.UiCtrlScreenLock1)
        Me.pnlMain.Controls.Add(Me.btnExit)
        Me.pnlMain.Controls.Add(Me.btnFirst)
        Me.pnlMain.Controls.Add(Me.btnCancel)
        Me.pnlMain.Controls.Add(Me.btnPrevious)
        Me.pnlMain.Controls.Add(Me.btnDelete)
        Me.pnlMain.Controls.Add(Me.btnNext)
        Me.pnlMain.Controls.Add(Me.btnUpdate)
        Me.pnlMain.Controls.Add(Me.btnLast)
        Me.pnlMain.Controls.Add(Me.btnSave)
        Me.pnlMain.Controls.Add(Me.btnNew)
        Me.pnlMain.Location = New System.Drawing.Point(0, 556)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1030, 50)
        Me.pnlMain.TabIndex = 11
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
        'TabpgRecords
        '
        Me.TabpgRecords.Controls.Add(Me.GroupBox6)
        Me.TabpgRecords.Controls.Add(Me.GroupBox7)
        Me.TabpgRecords.Location = New System.Drawing.Point(4, 22)
        Me.TabpgRecords.Name = "TabpgRecords"
        Me.TabpgRecords.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpgRecords.Size = New System.Drawing.Size(1020, 524)
        Me.TabpgRecords.TabIndex = 1
        Me.TabpgRecords.Text = "Records"
        Me.TabpgRecords.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnSearch)
        Me.GroupBox6.Controls.Add(Me.GroupBox8)
        Me.GroupBox6.Controls.Add(Me.txtInvNo)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.GroupBox4)
        Me.GroupBox6.Controls.Add(Me.GroupBox3)
        Me.GroupBox6.Controls.Add(Me.lblSupplierRecords)
        Me.GroupBox6.Controls.Add(Me.chkLastClosing)
        Me.GroupBox6.Controls.Add(Me.cboSupplierRecords)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1006, 79)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(934, 17)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(67, 46)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rdbBoth)
        Me.GroupBox8.Controls.Add(Me.optCredit)
        Me.GroupBox8.Controls.Add(Me.optCash)
        Me.GroupBox8.Location = New System.Drawing.Point(755, 17)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(173, 44)
        Me.GroupBox8.TabIndex = 36
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Mode of Payment"
        '
        'rdbBoth
        '
        Me.rdbBoth.AutoSize = True
        Me.rdbBoth.Location = New System.Drawing.Point(117, 17)
        Me.rdbBoth.Name = "rdbBoth"
        Me.rdbBoth.Size = New System.Drawing.Size(47, 17)
        Me.rdbBoth.TabIndex = 39
        Me.rdbBoth.Text = "Both"
        Me.rdbBoth.UseVisualStyleBackColor = True
        '
        'optCredit
        '
        Me.optCredit.AutoSize = True
        Me.optCredit.Location = New System.Drawing.Point(64, 18)
        Me.optCredit.Name = "optCredit"
        Me.optCredit.Size = New System.Drawing.Size(52, 17)
        Me.optCredit.TabIndex = 38
        Me.optCredit.Text = "Credit"
        Me.optCredit.UseVisualStyleBackColor = True
        '
        'optCash
        '
        Me.optCash.AutoSize = True
        Me.optCash.Checked = True
        Me.optCash.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCash.Location = New System.Drawing.Point(6, 18)
        Me.optCash.Name = "optCash"
        Me.optCash.Size = New System.Drawing.Size(49, 17)
        Me.optCash.TabIndex = 37
        Me.optCash.TabStop = True
        Me.optCash.Text = "Cash"
        Me.optCash.UseVisualStyleBackColor = True
        '
        'txtInvNo
        '
        Me.txtInvNo.Location = New System.Drawing.Point(671, 34)
        Me.txtInvNo.Name = "txtInvNo"
        Me.txtInvNo.Size = New System.Drawing.Size(78, 20)
        Me.txtInvNo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(671, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Invoice No"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtBatchFrom)
        Me.GroupBox4.Controls.Add(Me.txtBatchTo)
        Me.GroupBox4.Location = New System.Drawing.Point(486, 13)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(179, 48)
        Me.GroupBox4.TabIndex = 35
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Batch Range"
        '
        'txtBatchFrom
        '
        Me.txtBatchFrom.Location = New System.Drawing.Point(8, 22)
        Me.txtBatchFrom.MaxLength = 0
        Me.txtBatchFrom.Name = "txtBatchFrom"
        Me.txtBatchFrom.Size = New System.Drawing.Size(78, 20)
        Me.txtBatchFrom.TabIndex = 37
        Me.txtBatchFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBatchTo
        '
        Me.txtBatchTo.Location = New System.Drawing.Point(92, 22)
        Me.txtBatchTo.MaxLength = 0
        Me.txtBatchTo.Name = "txtBatchTo"
        Me.txtBatchTo.Size = New System.Drawing.Size(78, 20)
        Me.txtBatchTo.TabIndex = 38
        Me.txtBatchTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dtpInvTo)
        Me.GroupBox3.Controls.Add(Me.dtpInvFrom)
        Me.GroupBox3.Location = New System.Drawing.Point(248, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(228, 48)
        Me.GroupBox3.TabIndex = 34
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Date Range"
        '
        'dtpInvTo
        '
        Me.dtpInvTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInvTo.Location = New System.Drawing.Point(118, 19)
        Me.dtpInvTo.Name = "dtpInvTo"
        Me.dtpInvTo.Size = New System.Drawing.Size(102, 20)
        Me.dtpInvTo.TabIndex = 34
        '
        'dtpInvFrom
        '
        Me.dtpInvFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInvFrom.Location = New System.Drawing.Point(6, 19)
        Me.dtpInvFrom.Name = "dtpInvFrom"
        Me.dtpInvFrom.Size = New System.Drawing.Size(106, 20)
        Me.dtpInvFrom.TabIndex = 33
        '
        'lblSupplierRecords
        '
        Me.lblSupplierRecords.AutoSize = True
        Me.lblSupplierRecords.Location = New System.Drawing.Point(3, 20)
        Me.lblSupplierRecords.Name = "lblSupplierRecords"
        Me.lblSupplierRecords.Size = New System.Drawing.Size(45, 13)
        Me.lblSupplierRecords.TabIndex = 32
        Me.lblSupplierRecords.Text = "Supplier"
        '
        'chkLastClosing
        '
        Me.chkLastClosing.AutoSize = True
        Me.chkLastClosing.Location = New System.Drawing.Point(54, 44)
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
        Me.cboSupplierRecords.Location = New System.Drawing.Point(54, 17)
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
        Me.GroupBox7.Size = New System.Drawing.Size(1006, 418)
        Me.GroupBox7.TabIndex = 11
        Me.GroupBox7.TabStop = False
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Checked = True
        Me.chkShowAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowAll.Location = New System.Drawing.Point(862, 17)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(127, 17)
        Me.chkShowAll.TabIndex = 8
        Me.chkShowAll.Text = "Show Assembly GRN"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 372)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        '
        'TabPgPurchaseOrder
        '
        Me.TabPgPurchaseOrder.Controls.Add(Me.btnNewReport)
        Me.TabPgPurchaseOrder.Controls.Add(Me.chkSequance)
        Me.TabPgPurchaseOrder.Controls.Add(Me.lblBarCodeTemplate)
        Me.TabPgPurchaseOrder.Controls.Add(Me.ddlbarcodes)
        Me.TabPgPurchaseOrder.Controls.Add(Me.btnGenerateBarcode)
        Me.TabPgPurchaseOrder.Controls.Add(Me.btnReportNew)
        Me.TabPgPurchaseOrder.Controls.Add(Me.btnReport)
        Me.TabPgPurchaseOrder.Controls.Add(Me.chkPrintPrice)
        Me.TabPgPurchaseOrder.Controls.Add(Me.chkPrintPreview)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox2)
        Me.TabPgPurchaseOrder.Controls.Add(Me.gboxProduct)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox5)
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox1)
        Me.TabPgPurchaseOrder.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPurchaseOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPurchaseOrder.Name = "TabPgPurchaseOrder"
        Me.TabPgPurchaseOrder.Size = New System.Drawing.Size(1020, 524)
        Me.TabPgPurchaseOrder.TabIndex = 0
        Me.TabPgPurchaseOrder.Text = "GRN"
        Me.TabPgPurchaseOrder.UseVisualStyleBackColor = True
        '
        'btnNewReport
        '
        Me.btnNewReport.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnNewReport.Image = CType(resources.GetObject("btnNewReport.Image"), System.Drawing.Image)
        Me.btnNewReport.Location = New System.Drawing.Point(48, 256)
        Me.btnNewReport.Name = "btnNewReport"
        Me.btnNewReport.Size = New System.Drawing.Size(38, 36)
        Me.btnNewReport.TabIndex = 43
        Me.btnNewReport.Tag = "HideText"
        Me.btnNewReport.UseVisualStyleBackColor = True
        '
        'chkSequance
        '
        Me.chkSequance.Location = New System.Drawing.Point(590, 270)
        Me.chkSequance.Name = "chkSequance"
        Me.chkSequance.Size = New System.Drawing.Size(110, 17)
        Me.chkSequance.TabIndex = 42
        Me.chkSequance.Text = "Print in Sequence "
        Me.chkSequance.UseVisualStyleBackColor = True
        '
        'lblBarCodeTemplate
        '
        Me.lblBarCodeTemplate.Location = New System.Drawing.Point(703, 251)
        Me.lblBarCodeTemplate.Name = "lblBarCodeTemplate"
        Me.lblBarCodeTemplate.Size = New System.Drawing.Size(192, 15)
        Me.lblBarCodeTemplate.TabIndex = 41
        Me.lblBarCodeTemplate.Text = "Barcode Templates"
        '
        'ddlbarcodes
        '
        Me.ddlbarcodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlbarcodes.FormattingEnabled = True
        Me.ddlbarcodes.Location = New System.Drawing.Point(706, 269)
        Me.ddlbarcodes.Name = "ddlbarcodes"
        Me.ddlbarcodes.Size = New System.Drawing.Size(192, 21)
        Me.ddlbarcodes.TabIndex = 40
        '
        'btnGenerateBarcode
        '
        Me.btnGenerateBarcode.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGenerateBarcode.Location = New System.Drawing.Point(904, 269)
        Me.btnGenerateBarcode.Name = "btnGenerateBarcode"
        Me.btnGenerateBarcode.Size = New System.Drawing.Size(105, 21)
        Me.btnGenerateBarcode.TabIndex = 1
        Me.btnGenerateBarcode.Text = "Generate Barcode"
        Me.btnGenerateBarcode.UseVisualStyleBackColor = True
        '
        'btnReportNew
        '
        Me.btnReportNew.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnReportNew.Image = CType(resources.GetObject("btnReportNew.Image"), System.Drawing.Image)
        Me.btnReportNew.Location = New System.Drawing.Point(85, 256)
        Me.btnReportNew.Name = "btnReportNew"
        Me.btnReportNew.Size = New System.Drawing.Size(38, 36)
        Me.btnReportNew.TabIndex = 3
        Me.btnReportNew.Tag = "HideText"
        Me.btnReportNew.Text = " "
        Me.btnReportNew.UseVisualStyleBackColor = True
        '
        'btnReport
        '
        Me.btnReport.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnReport.Image = CType(resources.GetObject("btnReport.Image"), System.Drawing.Image)
        Me.btnReport.Location = New System.Drawing.Point(10, 256)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(38, 36)
        Me.btnReport.TabIndex = 2
        Me.btnReport.Tag = "HideText"
        Me.btnReport.Text = " "
        Me.btnReport.UseVisualStyleBackColor = True
        '
        'chkPrintPrice
        '
        Me.chkPrintPrice.Location = New System.Drawing.Point(143, 260)
        Me.chkPrintPrice.Name = "chkPrintPrice"
        Me.chkPrintPrice.Size = New System.Drawing.Size(419, 20)
        Me.chkPrintPrice.TabIndex = 4
        Me.chkPrintPrice.Text = "Print Retail Price"
        Me.chkPrintPrice.UseVisualStyleBackColor = True
        '
        'chkPrintPreview
        '
        Me.chkPrintPreview.Checked = True
        Me.chkPrintPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrintPreview.Location = New System.Drawing.Point(905, 252)
        Me.chkPrintPreview.Name = "chkPrintPreview"
        Me.chkPrintPreview.Size = New System.Drawing.Size(107, 17)
        Me.chkPrintPreview.TabIndex = 1
        Me.chkPrintPreview.Text = "Print Preview"
        Me.chkPrintPreview.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Retailprice_Panel)
        Me.GroupBox2.Controls.Add(Me.btnClearQty)
        Me.GroupBox2.Controls.Add(Me.grdDtlRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.Controls.Add(Me.btnRates)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 292)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1005, 221)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'Retailprice_Panel
        '
        Me.Retailprice_Panel.Controls.Add(Me.lbl_CurrentPrecentage)
        Me.Retailprice_Panel.Controls.Add(Me.lbl_RetailPricePrecentage)
        Me.Retailprice_Panel.Controls.Add(Me.txt_Percentage)
        Me.Retailprice_Panel.Location = New System.Drawing.Point(363, 93)
        Me.Retailprice_Panel.Name = "Retailprice_Panel"
        Me.Retailprice_Panel.Size = New System.Drawing.Size(214, 66)
        Me.Retailprice_Panel.TabIndex = 12
        Me.Retailprice_Panel.Visible = False
        '
        'lbl_CurrentPrecentage
        '
        Me.lbl_CurrentPrecentage.AutoSize = True
        Me.lbl_CurrentPrecentage.Location = New System.Drawing.Point(3, 9)
        Me.lbl_CurrentPrecentage.Name = "lbl_CurrentPrecentage"
        Me.lbl_CurrentPrecentage.Size = New System.Drawing.Size(45, 13)
        Me.lbl_CurrentPrecentage.TabIndex = 2
        Me.lbl_CurrentPrecentage.Text = "Label15"
        '
        'lbl_RetailPricePrecentage
        '
        Me.lbl_RetailPricePrecentage.AutoSize = True
        Me.lbl_RetailPricePrecentage.Location = New System.Drawing.Point(3, 35)
        Me.lbl_RetailPricePrecentage.Name = "lbl_RetailPricePrecentage"
        Me.lbl_RetailPricePrecentage.Size = New System.Drawing.Size(90, 13)
        Me.lbl_RetailPricePrecentage.TabIndex = 1
        Me.lbl_RetailPricePrecentage.Text = "Enter Percentage"
        '
        'txt_Percentage
        '
        Me.txt_Percentage.Location = New System.Drawing.Point(99, 32)
        Me.txt_Percentage.Name = "txt_Percentage"
        Me.txt_Percentage.Size = New System.Drawing.Size(100, 20)
        Me.txt_Percentage.TabIndex = 0
        Me.txt_Percentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnClearQty
        '
        Me.btnClearQty.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClearQty.Location = New System.Drawing.Point(941, 19)
        Me.btnClearQty.Name = "btnClearQty"
        Me.btnClearQty.Size = New System.Drawing.Size(60, 25)
        Me.btnClearQty.TabIndex = 11
        Me.btnClearQty.Text = "Clear Qty"
        Me.btnClearQty.UseVisualStyleBackColor = True
        '
        'grdDtlRecords
        '
        Me.grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        GrdDtlRecordsDesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.grdDtlRecords.DesignTimeLayout = GrdDtlRecordsDesignTimeLayout
        Me.grdDtlRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDtlRecords.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdDtlRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdDtlRecords.GroupByBoxVisible = False
        Me.grdDtlRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdDtlRecords.Location = New System.Drawing.Point(6, 50)
        Me.grdDtlRecords.Name = "grdDtlRecords"
        Me.grdDtlRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdDtlRecords.ShowErrors = False
        Me.grdDtlRecords.Size = New System.Drawing.Size(993, 165)
        Me.grdDtlRecords.TabIndex = 4
        Me.grdDtlRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdDtlRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        '
        'btnRates
        '
        Me.btnRates.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRates.Location = New System.Drawing.Point(868, 19)
        Me.btnRates.Name = "btnRates"
        Me.btnRates.Size = New System.Drawing.Size(70, 25)
        Me.btnRates.TabIndex = 10
        Me.btnRates.Text = "Clear Rates"
        Me.btnRates.UseVisualStyleBackColor = True
        '
        'gboxProduct
        '
        Me.gboxProduct.Controls.Add(Me.Panel2)
        Me.gboxProduct.Controls.Add(Me.btnAddProduct)
        Me.gboxProduct.Controls.Add(Me.cboPO)
        Me.gboxProduct.Controls.Add(Me.uiCtrlProductCode)
        Me.gboxProduct.Controls.Add(Me.chkKeepFocus)
        Me.gboxProduct.Controls.Add(Me.chkHoldProduct)
        Me.gboxProduct.Controls.Add(Me.lblPO)
        Me.gboxProduct.Controls.Add(Me.lblProduct)
        Me.gboxProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gboxProduct.Location = New System.Drawing.Point(8, 164)
        Me.gboxProduct.Name = "gboxProduct"
        Me.gboxProduct.Size = New System.Drawing.Size(547, 84)
        Me.gboxProduct.TabIndex = 0
        Me.gboxProduct.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.UiCtrlSessions1)
        Me.Panel2.Location = New System.Drawing.Point(333, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 35)
        Me.Panel2.TabIndex = 10
        '
        'btnAddProduct
        '
        Me.btnAddProduct.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddProduct.BackgroundImage = CType(resources.GetObject("btnAddProduct.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddProduct.ImageKey = "Help.ico"
        Me.btnAddProduct.Location = New System.Drawing.Point(307, 16)
        Me.btnAddProduct.Name = "btnAddProduct"
        Me.btnAddProduct.Size = New System.Drawing.Size(20, 20)
        Me.btnAddProduct.TabIndex = 11
        Me.btnAddProduct.TabStop = False
        Me.btnAddProduct.Tag = "HideText"
        Me.btnAddProduct.Text = " F"
        Me.btnAddProduct.UseVisualStyleBackColor = True
        '
        'cboPO
        '
        cboPODesignTimeLayout.LayoutString = resources.GetString("cboPO_DesignTimeLayout.LayoutString")
        Me.cboPO.DesignTimeLayout = cboPODesignTimeLayout
        Me.cboPO.Location = New System.Drawing.Point(108, 42)
        Me.cboPO.Name = "cboPO"
        Me.cboPO.SelectedIndex = -1
        Me.cboPO.SelectedItem = Nothing
        Me.cboPO.Size = New System.Drawing.Size(196, 20)
        Me.cboPO.TabIndex = 3
        Me.cboPO.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'chkKeepFocus
        '
        Me.chkKeepFocus.AutoSize = True
        Me.chkKeepFocus.Location = New System.Drawing.Point(452, 18)
        Me.chkKeepFocus.Name = "chkKeepFocus"
        Me.chkKeepFocus.Size = New System.Drawing.Size(83, 17)
        Me.chkKeepFocus.TabIndex = 2
        Me.chkKeepFocus.Text = "Keep Focus"
        Me.chkKeepFocus.UseVisualStyleBackColor = True
        '
        'chkHoldProduct
        '
        Me.chkHoldProduct.AutoSize = True
        Me.chkHoldProduct.Location = New System.Drawing.Point(333, 18)
        Me.chkHoldProduct.Name = "chkHoldProduct"
        Me.chkHoldProduct.Size = New System.Drawing.Size(113, 17)
        Me.chkHoldProduct.TabIndex = 1
        Me.chkHoldProduct.Text = "Hold Product Help"
        Me.chkHoldProduct.UseVisualStyleBackColor = True
        '
        'lblPO
        '
        Me.lblPO.Location = New System.Drawing.Point(5, 49)
        Me.lblPO.Name = "lblPO"
        Me.lblPO.Size = New System.Drawing.Size(97, 13)
        Me.lblPO.TabIndex = 10
        Me.lblPO.Text = "Purchase Order"
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(5, 16)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(100, 15)
        Me.lblProduct.TabIndex = 10
        Me.lblProduct.Text = "Product Code"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkProductDetail)
        Me.GroupBox5.Controls.Add(Me.chkDiscount)
        Me.GroupBox5.Controls.Add(Me.chkFOC)
        Me.GroupBox5.Controls.Add(Me.chkPOHistory)
        Me.GroupBox5.Controls.Add(Me.chkConversionDetail)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(561, 164)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(451, 84)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(10, 14)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(187, 18)
        Me.chkProductDetail.TabIndex = 0
        Me.chkProductDetail.Text = "Show Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'chkDiscount
        '
        Me.chkDiscount.Location = New System.Drawing.Point(216, 14)
        Me.chkDiscount.Name = "chkDiscount"
        Me.chkDiscount.Size = New System.Drawing.Size(226, 17)
        Me.chkDiscount.TabIndex = 3
        Me.chkDiscount.Text = "Show Discount and Sales Tax Detail"
        Me.chkDiscount.UseVisualStyleBackColor = True
        '
        'chkFOC
        '
        Me.chkFOC.Location = New System.Drawing.Point(10, 61)
        Me.chkFOC.Name = "chkFOC"
        Me.chkFOC.Size = New System.Drawing.Size(176, 17)
        Me.chkFOC.TabIndex = 2
        Me.chkFOC.Text = "Show FOC Column"
        Me.chkFOC.UseVisualStyleBackColor = True
        '
        'chkPOHistory
        '
        Me.chkPOHistory.Location = New System.Drawing.Point(10, 37)
        Me.chkPOHistory.Name = "chkPOHistory"
        Me.chkPOHistory.Size = New System.Drawing.Size(186, 18)
        Me.chkPOHistory.TabIndex = 1
        Me.chkPOHistory.Text = "Show PO History"
        Me.chkPOHistory.UseVisualStyleBackColor = True
        '
        'chkConversionDetail
        '
        Me.chkConversionDetail.Location = New System.Drawing.Point(216, 37)
        Me.chkConversionDetail.Name = "chkConversionDetail"
        Me.chkConversionDetail.Size = New System.Drawing.Size(226, 17)
        Me.chkConversionDetail.TabIndex = 4
        Me.chkConversionDetail.Text = "Show Conversion Detail"
        Me.chkConversionDetail.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnApplySalesTax)
        Me.GroupBox1.Controls.Add(Me.btnApplyDiscount)
        Me.GroupBox1.Controls.Add(Me.UiCtrlAddSupplier1)
        Me.GroupBox1.Controls.Add(Me.rdoCredit)
        Me.GroupBox1.Controls.Add(Me.rdoCash)
        Me.GroupBox1.Controls.Add(Me.dtpDueDate)
        Me.GroupBox1.Controls.Add(Me.dtpBillDate)
        Me.GroupBox1.Controls.Add(Me.dtpDate)
        Me.GroupBox1.Controls.Add(Me.cboSupplier)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblSupplier)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.txtTotalAmount)
        Me.GroupBox1.Controls.Add(Me.txtSalesTax)
        Me.GroupBox1.Controls.Add(Me.txtFreightExpense)
        Me.GroupBox1.Controls.Add(Me.txtBillNo)
        Me.GroupBox1.Controls.Add(Me.txtSalesTaxPercent)
        Me.GroupBox1.Controls.Add(Me.txtLoadingExpense)
        Me.GroupBox1.Controls.Add(Me.txtAdjustmentAmount)
        Me.GroupBox1.Controls.Add(Me.txtInvoiceAmount)
        Me.GroupBox1.Controls.Add(Me.txtOtherExpense)
        Me.GroupBox1.Controls.Add(Me.txtInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.txtBatchNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblIssueDate)
        Me.GroupBox1.Controls.Add(Me.lblRefNo)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 155)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnApplySalesTax
        '
        Me.btnApplySalesTax.Location = New System.Drawing.Point(929, 72)
        Me.btnApplySalesTax.Name = "btnApplySalesTax"
        Me.btnApplySalesTax.Size = New System.Drawing.Size(42, 20)
        Me.btnApplySalesTax.TabIndex = 17
        Me.btnApplySalesTax.Text = "Apply"
        Me.btnApplySalesTax.UseVisualStyleBackColor = True
        '
        'btnApplyDiscount
        '
        Me.btnApplyDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplyDiscount.Location = New System.Drawing.Point(929, 46)
        Me.btnApplyDiscount.Name = "btnApplyDiscount"
        Me.btnApplyDiscount.Size = New System.Drawing.Size(42, 20)
        Me.btnApplyDiscount.TabIndex = 15
        Me.btnApplyDiscount.Text = "Apply"
        Me.btnApplyDiscount.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnApplyDiscount.UseVisualStyleBackColor = True
        '
        'cboSupplier
        '
        Me.cboSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboSupplier.FormattingEnabled = True
        Me.cboSupplier.Location = New System.Drawing.Point(74, 18)
        Me.cboSupplier.Name = "cboSupplier"
        Me.cboSupplier.Size = New System.Drawing.Size(146, 21)
        Me.cboSupplier.TabIndex = 0
        '
        'rdoCredit
        '
        Me.rdoCredit.AutoSize = True
        Me.rdoCredit.Location = New System.Drawing.Point(426, 47)
        Me.rdoCredit.Name = "rdoCredit"
        Me.rdoCredit.Size = New System.Drawing.Size(52, 17)
        Me.rdoCredit.TabIndex = 7
        Me.rdoCredit.Text = "Credit"
        Me.rdoCredit.UseVisualStyleBackColor = True
        '
        'rdoCash
        '
        Me.rdoCash.AutoSize = True
        Me.rdoCash.Checked = True
        Me.rdoCash.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdoCash.Location = New System.Drawing.Point(337, 46)
        Me.rdoCash.Name = "rdoCash"
        Me.rdoCash.Size = New System.Drawing.Size(49, 17)
        Me.rdoCash.TabIndex = 6
        Me.rdoCash.TabStop = True
        Me.rdoCash.Text = "Cash"
        Me.rdoCash.UseVisualStyleBackColor = True
        '
        'dtpDueDate
        '
        Me.dtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDueDate.Location = New System.Drawing.Point(333, 17)
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.Size = New System.Drawing.Size(146, 20)
        Me.dtpDueDate.TabIndex = 5
        '
        'dtpBillDate
        '
        Me.dtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBillDate.Location = New System.Drawing.Point(74, 122)
        Me.dtpBillDate.Name = "dtpBillDate"
        Me.dtpBillDate.Size = New System.Drawing.Size(131, 20)
        Me.dtpBillDate.TabIndex = 4
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(74, 71)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(131, 20)
        Me.dtpDate.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(484, 102)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Freight Expense"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(484, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Loading Expense"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(484, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Invoice Amount"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(739, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 20)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Total Amount"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(738, 102)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 14)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Sales Tax"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(738, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Sales Tax(%)"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(736, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Adj Amount"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(736, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Other Expense"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(484, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Invoice No"
        '
        'lblSupplier
        '
        Me.lblSupplier.Location = New System.Drawing.Point(5, 21)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(51, 13)
        Me.lblSupplier.TabIndex = 19
        Me.lblSupplier.Text = "Supplier"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(5, 125)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Bill Date"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(247, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Due Date"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(5, 99)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Bill No"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(247, 72)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(80, 16)
        Me.lblAddress.TabIndex = 18
        Me.lblAddress.Text = "Comments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(333, 72)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(146, 70)
        Me.txtComments.TabIndex = 8
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.Location = New System.Drawing.Point(825, 125)
        Me.txtTotalAmount.MaxLength = 50
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(146, 20)
        Me.txtTotalAmount.TabIndex = 17
        Me.txtTotalAmount.Tag = "ReadOnly"
        Me.txtTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSalesTax
        '
        Me.txtSalesTax.Location = New System.Drawing.Point(825, 99)
        Me.txtSalesTax.MaxLength = 50
        Me.txtSalesTax.Name = "txtSalesTax"
        Me.txtSalesTax.Size = New System.Drawing.Size(146, 20)
        Me.txtSalesTax.TabIndex = 18
        Me.txtSalesTax.Tag = "ReadOnly"
        Me.txtSalesTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFreightExpense
        '
        Me.txtFreightExpense.Location = New System.Drawing.Point(580, 98)
        Me.txtFreightExpense.MaxLength = 50
        Me.txtFreightExpense.Name = "txtFreightExpense"
        Me.txtFreightExpense.Size = New System.Drawing.Size(146, 20)
        Me.txtFreightExpense.TabIndex = 12
        Me.txtFreightExpense.Tag = ""
        Me.txtFreightExpense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBillNo
        '
        Me.txtBillNo.Location = New System.Drawing.Point(74, 96)
        Me.txtBillNo.MaxLength = 25
        Me.txtBillNo.Name = "txtBillNo"
        Me.txtBillNo.Size = New System.Drawing.Size(131, 20)
        Me.txtBillNo.TabIndex = 3
        Me.txtBillNo.Tag = ""
        '
        'txtSalesTaxPercent
        '
        Me.txtSalesTaxPercent.Location = New System.Drawing.Point(825, 72)
        Me.txtSalesTaxPercent.MaxLength = 50
        Me.txtSalesTaxPercent.Name = "txtSalesTaxPercent"
        Me.txtSalesTaxPercent.Size = New System.Drawing.Size(100, 20)
        Me.txtSalesTaxPercent.TabIndex = 16
        Me.txtSalesTaxPercent.Tag = ""
        Me.txtSalesTaxPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLoadingExpense
        '
        Me.txtLoadingExpense.Location = New System.Drawing.Point(580, 72)
        Me.txtLoadingExpense.MaxLength = 50
        Me.txtLoadingExpense.Name = "txtLoadingExpense"
        Me.txtLoadingExpense.Size = New System.Drawing.Size(146, 20)
        Me.txtLoadingExpense.TabIndex = 11
        Me.txtLoadingExpense.Tag = ""
        Me.txtLoadingExpense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAdjustmentAmount
        '
        Me.txtAdjustmentAmount.Location = New System.Drawing.Point(825, 46)
        Me.txtAdjustmentAmount.MaxLength = 50
        Me.txtAdjustmentAmount.Name = "txtAdjustmentAmount"
        Me.txtAdjustmentAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAdjustmentAmount.TabIndex = 14
        Me.txtAdjustmentAmount.Tag = ""
        Me.txtAdjustmentAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInvoiceAmount
        '
        Me.txtInvoiceAmount.Location = New System.Drawing.Point(580, 45)
        Me.txtInvoiceAmount.MaxLength = 50
        Me.txtInvoiceAmount.Name = "txtInvoiceAmount"
        Me.txtInvoiceAmount.Size = New System.Drawing.Size(146, 20)
        Me.txtInvoiceAmount.TabIndex = 10
        Me.txtInvoiceAmount.Tag = "ReadOnly"
        Me.txtInvoiceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOtherExpense
        '
        Me.txtOtherExpense.Location = New System.Drawing.Point(825, 19)
        Me.txtOtherExpense.MaxLength = 50
        Me.txtOtherExpense.Name = "txtOtherExpense"
        Me.txtOtherExpense.Size = New System.Drawing.Size(146, 20)
        Me.txtOtherExpense.TabIndex = 13
        Me.txtOtherExpense.Tag = ""
        Me.txtOtherExpense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(580, 19)
        Me.txtInvoiceNo.MaxLength = 10
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(146, 20)
        Me.txtInvoiceNo.TabIndex = 9
        Me.txtInvoiceNo.Tag = "IsRequired"
        '
        'txtBatchNo
        '
        Me.txtBatchNo.Location = New System.Drawing.Point(74, 45)
        Me.txtBatchNo.MaxLength = 50
        Me.txtBatchNo.Name = "txtBatchNo"
        Me.txtBatchNo.Size = New System.Drawing.Size(131, 20)
        Me.txtBatchNo.TabIndex = 1
        Me.txtBatchNo.Tag = "ReadOnly"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(247, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Payment Mode"
        '
        'lblIssueDate
        '
        Me.lblIssueDate.Location = New System.Drawing.Point(5, 73)
        Me.lblIssueDate.Name = "lblIssueDate"
        Me.lblIssueDate.Size = New System.Drawing.Size(61, 13)
        Me.lblIssueDate.TabIndex = 10
        Me.lblIssueDate.Text = "Date"
        '
        'lblRefNo
        '
        Me.lblRefNo.Location = New System.Drawing.Point(5, 48)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(65, 13)
        Me.lblRefNo.TabIndex = 10
        Me.lblRefNo.Text = "Batch No"
        '
        'btnHelpForKeys
        '
        Me.btnHelpForKeys.Image = CType(resources.GetObject("btnHelpForKeys.Image"), System.Drawing.Image)
        Me.btnHelpForKeys.Location = New System.Drawing.Point(983, 0)
        Me.btnHelpForKeys.Name = "btnHelpForKeys"
        Me.btnHelpForKeys.Size = New System.Drawing.Size(21, 22)
        Me.btnHelpForKeys.TabIndex = 52
        Me.btnHelpForKeys.UseVisualStyleBackColor = True
        '
        'TabGRN
        '
        Me.TabGRN.Controls.Add(Me.TabPgPurchaseOrder)
        Me.TabGRN.Controls.Add(Me.TabpgRecords)
        Me.TabGRN.Location = New System.Drawing.Point(0, 3)
        Me.TabGRN.Margin = New System.Windows.Forms.Padding(0)
        Me.TabGRN.Name = "TabGRN"
        Me.TabGRN.Padding = New System.Drawing.Point(0, 0)
        Me.TabGRN.SelectedIndex = 0
        Me.TabGRN.Size = New System.Drawing.Size(1028, 550)
        Me.TabGRN.TabIndex = 0
        '
        'Pnlhead
        '
        Me.Pnlhead.Controls.Add(Me.btnHelpForKeys)
        Me.Pnlhead.Controls.Add(Me.TabGRN)
        Me.Pnlhead.Location = New System.Drawing.Point(0, 0)
        Me.Pnlhead.Name = "Pnlhead"
        Me.Pnlhead.Size = New System.Drawing.Size(1027, 553)
        Me.Pnlhead.TabIndex = 53
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBar1.MyGrid = Me.grdDtlRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(856, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'UiCtrlSessions1
        '
        Me.UiCtrlSessions1.Action = Nothing
        Me.UiCtrlSessions1.DispatchProducts = Nothing
        Me.UiCtrlSessions1.Location = New System.Drawing.Point(3, 2)
        Me.UiCtrlSessions1.Name = "UiCtrlSessions1"
        Me.UiCtrlSessions1.PhysicalInvChecks = Nothing
        Me.UiCtrlSessions1.Size = New System.Drawing.Size(147, 29)
        Me.UiCtrlSessions1.STRAction = Nothing
        Me.UiCtrlSessions1.SupplierInvoice = Nothing
        Me.UiCtrlSessions1.TabIndex = 12
        Me.UiCtrlSessions1.TblUpdates = Nothing
        Me.UiCtrlSessions1.UseFor = "GRN"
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
        Me.uiCtrlProductCode.CostPrice = 0.0R
        Me.uiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.uiCtrlProductCode.EditMask = Nothing
        Me.uiCtrlProductCode.FilterByLineItemCombo = Nothing
        Me.uiCtrlProductCode.IsNewRecord = False
        Me.uiCtrlProductCode.KeepFocus = False
        Me.uiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.uiCtrlProductCode.LineItemID = 0
        Me.uiCtrlProductCode.LineItemName = ""
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(108, 16)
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
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(196, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.uiCtrlProductCode.Stock = 0.0R
        Me.uiCtrlProductCode.TabIndex = 0
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.UsingForSessions = False
        Me.uiCtrlProductCode.VAT = 0.0R
        Me.uiCtrlProductCode.VatType = ""
        Me.uiCtrlProductCode.VatValue = 0.0R
        Me.uiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'UiCtrlAddSupplier1
        '
        Me.UiCtrlAddSupplier1.Location = New System.Drawing.Point(221, 18)
        Me.UiCtrlAddSupplier1.Name = "UiCtrlAddSupplier1"
        Me.UiCtrlAddSupplier1.Size = New System.Drawing.Size(20, 20)
        Me.UiCtrlAddSupplier1.SupplierCombo = Me.cboSupplier
        Me.UiCtrlAddSupplier1.TabIndex = 21
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(852, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'UiCtrlScreenLock1
        '
        Me.UiCtrlScreenLock1.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
        Me.UiCtrlScreenLock1.Location = New System.Drawing.Point(887, 2)
        Me.UiCtrlScreenLock1.Name = "UiCtrlScreenLock1"
        Me.UiCtrlScreenLock1.Size = New System.Drawing.Size(54, 44)
        Me.UiCtrlScreenLock1.TabIndex = 42
        '
        'frmGRN
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Pnlhead)
        Me.Controls.Add(Me.pnlMain)
        Me.KeyPreview = True
        Me.Name = "frmGRN"
        Me.Text = "Goods Receipt Note"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlMain.ResumeLayout(False)
        Me.TabpgRecords.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgPurchaseOrder.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Retailprice_Panel.ResumeLayout(False)
        Me.Retailprice_Panel.PerformLayout()
        CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxProduct.ResumeLayout(False)
        Me.gboxProduct.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.cboPO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabGRN.ResumeLayout(False)
        Me.Pnlhead.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
