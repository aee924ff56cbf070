Partial Class frmGRNMatrix
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGRNMatrix))
    Dim DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim DesignTimeLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Me.btnExit = New System.Windows.Forms.Button
    Me.btnFirst = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.Label3 = New System.Windows.Forms.Label
    Me.lblSupplier = New System.Windows.Forms.Label
    Me.Label14 = New System.Windows.Forms.Label
    Me.btnPrevious = New System.Windows.Forms.Button
    Me.txtTotalAmount = New System.Windows.Forms.TextBox
    Me.txtSalesTax = New System.Windows.Forms.TextBox
    Me.txtFreightExpense = New System.Windows.Forms.TextBox
    Me.txtBillNo = New System.Windows.Forms.TextBox
    Me.txtSalesTaxPercent = New System.Windows.Forms.TextBox
    Me.txtLoadingExpense = New System.Windows.Forms.TextBox
    Me.txtAdjustmentAmount = New System.Windows.Forms.TextBox
    Me.txtInvoiceAmount = New System.Windows.Forms.TextBox
    Me.txtComments = New System.Windows.Forms.TextBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.Label12 = New System.Windows.Forms.Label
    Me.btnDelete = New System.Windows.Forms.Button
    Me.btnNext = New System.Windows.Forms.Button
    Me.btnUpdate = New System.Windows.Forms.Button
    Me.lblAddress = New System.Windows.Forms.Label
    Me.btnLast = New System.Windows.Forms.Button
    Me.btnSave = New System.Windows.Forms.Button
    Me.txtOtherExpense = New System.Windows.Forms.TextBox
    Me.GroupBox7 = New System.Windows.Forms.GroupBox
    Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
    Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar
    Me.chkLastClosing = New System.Windows.Forms.CheckBox
    Me.cboSupplierRecords = New System.Windows.Forms.ComboBox
    Me.btnNew = New System.Windows.Forms.Button
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.UiCtrlScreenLock1 = New Zenbevel.uiCtrlScreenLock
    Me.lblSupplierRecords = New System.Windows.Forms.Label
    Me.txtInvoiceNo = New System.Windows.Forms.TextBox
    Me.txtBatchNo = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.lblIssueDate = New System.Windows.Forms.Label
    Me.GroupBox6 = New System.Windows.Forms.GroupBox
    Me.btnSearch = New System.Windows.Forms.Button
    Me.GroupBox8 = New System.Windows.Forms.GroupBox
    Me.rdbBoth = New System.Windows.Forms.RadioButton
    Me.optCredit = New System.Windows.Forms.RadioButton
    Me.optCash = New System.Windows.Forms.RadioButton
    Me.txtInvNo = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
    Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.dtpInvTo = New System.Windows.Forms.DateTimePicker
    Me.dtpInvFrom = New System.Windows.Forms.DateTimePicker
    Me.TabpgRecords = New System.Windows.Forms.TabPage
    Me.lblRefNo = New System.Windows.Forms.Label
    Me.chkPrintPrice = New System.Windows.Forms.CheckBox
    Me.chkPrintPreview = New System.Windows.Forms.CheckBox
    Me.rdoCredit = New System.Windows.Forms.RadioButton
    Me.TabPgPurchaseOrder = New System.Windows.Forms.TabPage
    Me.chkSequance = New System.Windows.Forms.CheckBox
    Me.lblBarCodeTemplate = New System.Windows.Forms.Label
    Me.ddlbarcodes = New System.Windows.Forms.ComboBox
    Me.btnReportNew = New System.Windows.Forms.Button
    Me.btnReport = New System.Windows.Forms.Button
    Me.btnGenerateBarcode = New System.Windows.Forms.Button
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.grdDtlRecords = New Janus.Windows.GridEX.GridEX
    Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
    Me.btnRates = New System.Windows.Forms.Button
    Me.gboxProduct = New System.Windows.Forms.GroupBox
    Me.cboPO = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
    Me.cboLineItem = New System.Windows.Forms.ComboBox
    Me.chkKeepFocus = New System.Windows.Forms.CheckBox
    Me.chkHoldProduct = New System.Windows.Forms.CheckBox
    Me.lblPO = New System.Windows.Forms.Label
    Me.lblLineItem = New System.Windows.Forms.Label
    Me.lblProduct = New System.Windows.Forms.Label
    Me.GroupBox5 = New System.Windows.Forms.GroupBox
    Me.chkProductDetail = New System.Windows.Forms.CheckBox
    Me.chkDiscount = New System.Windows.Forms.CheckBox
    Me.chkFOC = New System.Windows.Forms.CheckBox
    Me.chkPOHistory = New System.Windows.Forms.CheckBox
    Me.chkConversionDetail = New System.Windows.Forms.CheckBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.UiCtrlAddSupplier1 = New Zenbevel.uiCtrlAddSupplier
    Me.cboSupplier = New System.Windows.Forms.ComboBox
    Me.rdoCash = New System.Windows.Forms.RadioButton
    Me.dtpDueDate = New System.Windows.Forms.DateTimePicker
    Me.dtpBillDate = New System.Windows.Forms.DateTimePicker
    Me.dtpDate = New System.Windows.Forms.DateTimePicker
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label11 = New System.Windows.Forms.Label
    Me.Label10 = New System.Windows.Forms.Label
    Me.Label9 = New System.Windows.Forms.Label
    Me.Label8 = New System.Windows.Forms.Label
    Me.Label7 = New System.Windows.Forms.Label
    Me.TabGRN = New System.Windows.Forms.TabControl
    Me.GroupBox7.SuspendLayout()
    CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.GroupBox6.SuspendLayout()
    Me.GroupBox8.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox3.SuspendLayout()
    Me.TabpgRecords.SuspendLayout()
    Me.TabPgPurchaseOrder.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gboxProduct.SuspendLayout()
    CType(Me.cboPO, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox5.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.TabGRN.SuspendLayout()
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
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(492, 22)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(59, 13)
    Me.Label3.TabIndex = 19
    Me.Label3.Text = "Invoice No"
    '
    'lblSupplier
    '
    Me.lblSupplier.AutoSize = True
    Me.lblSupplier.Location = New System.Drawing.Point(8, 21)
    Me.lblSupplier.Name = "lblSupplier"
    Me.lblSupplier.Size = New System.Drawing.Size(45, 13)
    Me.lblSupplier.TabIndex = 19
    Me.lblSupplier.Text = "Supplier"
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Location = New System.Drawing.Point(8, 125)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(46, 13)
    Me.Label14.TabIndex = 18
    Me.Label14.Text = "Bill Date"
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
    'txtTotalAmount
    '
    Me.txtTotalAmount.Location = New System.Drawing.Point(842, 125)
    Me.txtTotalAmount.MaxLength = 50
    Me.txtTotalAmount.Name = "txtTotalAmount"
    Me.txtTotalAmount.Size = New System.Drawing.Size(146, 20)
    Me.txtTotalAmount.TabIndex = 17
    Me.txtTotalAmount.Tag = "ReadOnly"
    Me.txtTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtSalesTax
    '
    Me.txtSalesTax.Location = New System.Drawing.Point(842, 99)
    Me.txtSalesTax.MaxLength = 50
    Me.txtSalesTax.Name = "txtSalesTax"
    Me.txtSalesTax.Size = New System.Drawing.Size(146, 20)
    Me.txtSalesTax.TabIndex = 16
    Me.txtSalesTax.Tag = "ReadOnly"
    Me.txtSalesTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtFreightExpense
    '
    Me.txtFreightExpense.Location = New System.Drawing.Point(585, 99)
    Me.txtFreightExpense.MaxLength = 50
    Me.txtFreightExpense.Name = "txtFreightExpense"
    Me.txtFreightExpense.Size = New System.Drawing.Size(146, 20)
    Me.txtFreightExpense.TabIndex = 12
    Me.txtFreightExpense.Tag = ""
    Me.txtFreightExpense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtBillNo
    '
    Me.txtBillNo.Location = New System.Drawing.Point(59, 96)
    Me.txtBillNo.MaxLength = 50
    Me.txtBillNo.Name = "txtBillNo"
    Me.txtBillNo.Size = New System.Drawing.Size(146, 20)
    Me.txtBillNo.TabIndex = 3
    Me.txtBillNo.Tag = ""
    '
    'txtSalesTaxPercent
    '
    Me.txtSalesTaxPercent.Location = New System.Drawing.Point(842, 72)
    Me.txtSalesTaxPercent.MaxLength = 50
    Me.txtSalesTaxPercent.Name = "txtSalesTaxPercent"
    Me.txtSalesTaxPercent.Size = New System.Drawing.Size(146, 20)
    Me.txtSalesTaxPercent.TabIndex = 15
    Me.txtSalesTaxPercent.Tag = ""
    Me.txtSalesTaxPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtLoadingExpense
    '
    Me.txtLoadingExpense.Location = New System.Drawing.Point(585, 72)
    Me.txtLoadingExpense.MaxLength = 50
    Me.txtLoadingExpense.Name = "txtLoadingExpense"
    Me.txtLoadingExpense.Size = New System.Drawing.Size(146, 20)
    Me.txtLoadingExpense.TabIndex = 11
    Me.txtLoadingExpense.Tag = ""
    Me.txtLoadingExpense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtAdjustmentAmount
    '
    Me.txtAdjustmentAmount.Location = New System.Drawing.Point(842, 46)
    Me.txtAdjustmentAmount.MaxLength = 50
    Me.txtAdjustmentAmount.Name = "txtAdjustmentAmount"
    Me.txtAdjustmentAmount.Size = New System.Drawing.Size(146, 20)
    Me.txtAdjustmentAmount.TabIndex = 14
    Me.txtAdjustmentAmount.Tag = ""
    Me.txtAdjustmentAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtInvoiceAmount
    '
    Me.txtInvoiceAmount.Location = New System.Drawing.Point(585, 46)
    Me.txtInvoiceAmount.MaxLength = 50
    Me.txtInvoiceAmount.Name = "txtInvoiceAmount"
    Me.txtInvoiceAmount.Size = New System.Drawing.Size(146, 20)
    Me.txtInvoiceAmount.TabIndex = 10
    Me.txtInvoiceAmount.Tag = "ReadOnly"
    Me.txtInvoiceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtComments
    '
    Me.txtComments.Location = New System.Drawing.Point(307, 72)
    Me.txtComments.MaxLength = 100
    Me.txtComments.Multiline = True
    Me.txtComments.Name = "txtComments"
    Me.txtComments.Size = New System.Drawing.Size(146, 70)
    Me.txtComments.TabIndex = 8
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(232, 22)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(53, 13)
    Me.Label13.TabIndex = 18
    Me.Label13.Text = "Due Date"
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(8, 101)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(37, 13)
    Me.Label12.TabIndex = 18
    Me.Label12.Text = "Bill No"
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
    'lblAddress
    '
    Me.lblAddress.AutoSize = True
    Me.lblAddress.Location = New System.Drawing.Point(232, 75)
    Me.lblAddress.Name = "lblAddress"
    Me.lblAddress.Size = New System.Drawing.Size(56, 13)
    Me.lblAddress.TabIndex = 18
    Me.lblAddress.Text = "Comments"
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
    'txtOtherExpense
    '
    Me.txtOtherExpense.Location = New System.Drawing.Point(842, 19)
    Me.txtOtherExpense.MaxLength = 50
    Me.txtOtherExpense.Name = "txtOtherExpense"
    Me.txtOtherExpense.Size = New System.Drawing.Size(146, 20)
    Me.txtOtherExpense.TabIndex = 13
    Me.txtOtherExpense.Tag = ""
    Me.txtOtherExpense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'GroupBox7
    '
    Me.GroupBox7.Controls.Add(Me.grdAllRecords)
    Me.GroupBox7.Controls.Add(Me.UiCtrlGridBar2)
    Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.GroupBox7.Location = New System.Drawing.Point(8, 91)
    Me.GroupBox7.Name = "GroupBox7"
    Me.GroupBox7.Size = New System.Drawing.Size(996, 438)
    Me.GroupBox7.TabIndex = 11
    Me.GroupBox7.TabStop = False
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
    Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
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
    'chkLastClosing
    '
    Me.chkLastClosing.AutoSize = True
    Me.chkLastClosing.Location = New System.Drawing.Point(51, 44)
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
    Me.cboSupplierRecords.Location = New System.Drawing.Point(51, 17)
    Me.cboSupplierRecords.Name = "cboSupplierRecords"
    Me.cboSupplierRecords.Size = New System.Drawing.Size(188, 21)
    Me.cboSupplierRecords.TabIndex = 0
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
    Me.Panel1.TabIndex = 13
    '
    'UiCtrlScreenLock1
    '
    Me.UiCtrlScreenLock1.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
    Me.UiCtrlScreenLock1.Location = New System.Drawing.Point(905, 1)
    Me.UiCtrlScreenLock1.Name = "UiCtrlScreenLock1"
    Me.UiCtrlScreenLock1.Size = New System.Drawing.Size(54, 44)
    Me.UiCtrlScreenLock1.TabIndex = 43
    '
    'lblSupplierRecords
    '
    Me.lblSupplierRecords.AutoSize = True
    Me.lblSupplierRecords.Location = New System.Drawing.Point(0, 20)
    Me.lblSupplierRecords.Name = "lblSupplierRecords"
    Me.lblSupplierRecords.Size = New System.Drawing.Size(45, 13)
    Me.lblSupplierRecords.TabIndex = 32
    Me.lblSupplierRecords.Text = "Supplier"
    '
    'txtInvoiceNo
    '
    Me.txtInvoiceNo.Location = New System.Drawing.Point(585, 19)
    Me.txtInvoiceNo.MaxLength = 10
    Me.txtInvoiceNo.Name = "txtInvoiceNo"
    Me.txtInvoiceNo.Size = New System.Drawing.Size(146, 20)
    Me.txtInvoiceNo.TabIndex = 9
    Me.txtInvoiceNo.Tag = "IsRequired"
    '
    'txtBatchNo
    '
    Me.txtBatchNo.Location = New System.Drawing.Point(59, 45)
    Me.txtBatchNo.MaxLength = 50
    Me.txtBatchNo.Name = "txtBatchNo"
    Me.txtBatchNo.Size = New System.Drawing.Size(146, 20)
    Me.txtBatchNo.TabIndex = 1
    Me.txtBatchNo.Tag = "ReadOnly"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(218, 48)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(78, 13)
    Me.Label2.TabIndex = 10
    Me.Label2.Text = "Payment Mode"
    '
    'lblIssueDate
    '
    Me.lblIssueDate.AutoSize = True
    Me.lblIssueDate.Location = New System.Drawing.Point(8, 73)
    Me.lblIssueDate.Name = "lblIssueDate"
    Me.lblIssueDate.Size = New System.Drawing.Size(30, 13)
    Me.lblIssueDate.TabIndex = 10
    Me.lblIssueDate.Text = "Date"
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
    Me.btnSearch.Location = New System.Drawing.Point(931, 17)
    Me.btnSearch.Name = "btnSearch"
    Me.btnSearch.Size = New System.Drawing.Size(67, 46)
    Me.btnSearch.TabIndex = 38
    Me.btnSearch.Text = "Search"
    Me.btnSearch.UseVisualStyleBackColor = True
    '
    'GroupBox8
    '
    Me.GroupBox8.Controls.Add(Me.rdbBoth)
    Me.GroupBox8.Controls.Add(Me.optCredit)
    Me.GroupBox8.Controls.Add(Me.optCash)
    Me.GroupBox8.Location = New System.Drawing.Point(756, 17)
    Me.GroupBox8.Name = "GroupBox8"
    Me.GroupBox8.Size = New System.Drawing.Size(169, 44)
    Me.GroupBox8.TabIndex = 41
    Me.GroupBox8.TabStop = False
    Me.GroupBox8.Text = "Mode of Payment"
    '
    'rdbBoth
    '
    Me.rdbBoth.AutoSize = True
    Me.rdbBoth.Location = New System.Drawing.Point(116, 18)
    Me.rdbBoth.Name = "rdbBoth"
    Me.rdbBoth.Size = New System.Drawing.Size(47, 17)
    Me.rdbBoth.TabIndex = 40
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
    Me.txtInvNo.Location = New System.Drawing.Point(672, 34)
    Me.txtInvNo.Name = "txtInvNo"
    Me.txtInvNo.Size = New System.Drawing.Size(78, 20)
    Me.txtInvNo.TabIndex = 37
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(672, 19)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(59, 13)
    Me.Label1.TabIndex = 42
    Me.Label1.Text = "Invoice No"
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.NumericUpDown2)
    Me.GroupBox4.Controls.Add(Me.NumericUpDown1)
    Me.GroupBox4.Location = New System.Drawing.Point(487, 13)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(179, 48)
    Me.GroupBox4.TabIndex = 40
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Batch Range"
    '
    'NumericUpDown2
    '
    Me.NumericUpDown2.Location = New System.Drawing.Point(92, 19)
    Me.NumericUpDown2.Maximum = New Decimal(New Integer() {1874919423, 2328306, 0, 0})
    Me.NumericUpDown2.Name = "NumericUpDown2"
    Me.NumericUpDown2.Size = New System.Drawing.Size(83, 20)
    Me.NumericUpDown2.TabIndex = 38
    '
    'NumericUpDown1
    '
    Me.NumericUpDown1.Location = New System.Drawing.Point(4, 19)
    Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1874919423, 2328306, 0, 0})
    Me.NumericUpDown1.Name = "NumericUpDown1"
    Me.NumericUpDown1.Size = New System.Drawing.Size(83, 20)
    Me.NumericUpDown1.TabIndex = 37
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.dtpInvTo)
    Me.GroupBox3.Controls.Add(Me.dtpInvFrom)
    Me.GroupBox3.Location = New System.Drawing.Point(249, 13)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(228, 48)
    Me.GroupBox3.TabIndex = 39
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
    'lblRefNo
    '
    Me.lblRefNo.AutoSize = True
    Me.lblRefNo.Location = New System.Drawing.Point(8, 48)
    Me.lblRefNo.Name = "lblRefNo"
    Me.lblRefNo.Size = New System.Drawing.Size(52, 13)
    Me.lblRefNo.TabIndex = 10
    Me.lblRefNo.Text = "Batch No"
    '
    'chkPrintPrice
    '
    Me.chkPrintPrice.AutoSize = True
    Me.chkPrintPrice.Location = New System.Drawing.Point(109, 261)
    Me.chkPrintPrice.Name = "chkPrintPrice"
    Me.chkPrintPrice.Size = New System.Drawing.Size(104, 17)
    Me.chkPrintPrice.TabIndex = 2
    Me.chkPrintPrice.Text = "Print Retail Price"
    Me.chkPrintPrice.UseVisualStyleBackColor = True
    '
    'chkPrintPreview
    '
    Me.chkPrintPreview.AutoSize = True
    Me.chkPrintPreview.Checked = True
    Me.chkPrintPreview.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkPrintPreview.Location = New System.Drawing.Point(908, 254)
    Me.chkPrintPreview.Name = "chkPrintPreview"
    Me.chkPrintPreview.Size = New System.Drawing.Size(88, 17)
    Me.chkPrintPreview.TabIndex = 2
    Me.chkPrintPreview.Text = "Print Preview"
    Me.chkPrintPreview.UseVisualStyleBackColor = True
    '
    'rdoCredit
    '
    Me.rdoCredit.AutoSize = True
    Me.rdoCredit.Location = New System.Drawing.Point(401, 48)
    Me.rdoCredit.Name = "rdoCredit"
    Me.rdoCredit.Size = New System.Drawing.Size(52, 17)
    Me.rdoCredit.TabIndex = 7
    Me.rdoCredit.Text = "Credit"
    Me.rdoCredit.UseVisualStyleBackColor = True
    '
    'TabPgPurchaseOrder
    '
    Me.TabPgPurchaseOrder.Controls.Add(Me.chkSequance)
    Me.TabPgPurchaseOrder.Controls.Add(Me.lblBarCodeTemplate)
    Me.TabPgPurchaseOrder.Controls.Add(Me.ddlbarcodes)
    Me.TabPgPurchaseOrder.Controls.Add(Me.btnReportNew)
    Me.TabPgPurchaseOrder.Controls.Add(Me.btnReport)
    Me.TabPgPurchaseOrder.Controls.Add(Me.chkPrintPrice)
    Me.TabPgPurchaseOrder.Controls.Add(Me.chkPrintPreview)
    Me.TabPgPurchaseOrder.Controls.Add(Me.btnGenerateBarcode)
    Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox2)
    Me.TabPgPurchaseOrder.Controls.Add(Me.gboxProduct)
    Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox5)
    Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox1)
    Me.TabPgPurchaseOrder.Location = New System.Drawing.Point(4, 22)
    Me.TabPgPurchaseOrder.Margin = New System.Windows.Forms.Padding(0)
    Me.TabPgPurchaseOrder.Name = "TabPgPurchaseOrder"
    Me.TabPgPurchaseOrder.Size = New System.Drawing.Size(1020, 528)
    Me.TabPgPurchaseOrder.TabIndex = 0
    Me.TabPgPurchaseOrder.Text = "GRN Matrix"
    Me.TabPgPurchaseOrder.UseVisualStyleBackColor = True
    '
    'chkSequance
    '
    Me.chkSequance.AutoSize = True
    Me.chkSequance.Location = New System.Drawing.Point(593, 274)
    Me.chkSequance.Name = "chkSequance"
    Me.chkSequance.Size = New System.Drawing.Size(110, 17)
    Me.chkSequance.TabIndex = 44
    Me.chkSequance.Text = "Print in Sequnace"
    Me.chkSequance.UseVisualStyleBackColor = True
    '
    'lblBarCodeTemplate
    '
    Me.lblBarCodeTemplate.Location = New System.Drawing.Point(707, 255)
    Me.lblBarCodeTemplate.Name = "lblBarCodeTemplate"
    Me.lblBarCodeTemplate.Size = New System.Drawing.Size(192, 15)
    Me.lblBarCodeTemplate.TabIndex = 43
    Me.lblBarCodeTemplate.Text = "Barcode Templates"
    '
    'ddlbarcodes
    '
    Me.ddlbarcodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ddlbarcodes.FormattingEnabled = True
    Me.ddlbarcodes.Location = New System.Drawing.Point(710, 273)
    Me.ddlbarcodes.Name = "ddlbarcodes"
    Me.ddlbarcodes.Size = New System.Drawing.Size(192, 21)
    Me.ddlbarcodes.TabIndex = 42
    '
    'btnReportNew
    '
    Me.btnReportNew.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.btnReportNew.Image = CType(resources.GetObject("btnReportNew.Image"), System.Drawing.Image)
    Me.btnReportNew.Location = New System.Drawing.Point(63, 254)
    Me.btnReportNew.Name = "btnReportNew"
    Me.btnReportNew.Size = New System.Drawing.Size(38, 32)
    Me.btnReportNew.TabIndex = 11
    Me.btnReportNew.Tag = "HideText"
    Me.btnReportNew.UseVisualStyleBackColor = True
    '
    'btnReport
    '
    Me.btnReport.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.btnReport.Image = CType(resources.GetObject("btnReport.Image"), System.Drawing.Image)
    Me.btnReport.Location = New System.Drawing.Point(19, 254)
    Me.btnReport.Name = "btnReport"
    Me.btnReport.Size = New System.Drawing.Size(38, 32)
    Me.btnReport.TabIndex = 11
    Me.btnReport.Tag = "HideText"
    Me.btnReport.UseVisualStyleBackColor = True
    '
    'btnGenerateBarcode
    '
    Me.btnGenerateBarcode.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnGenerateBarcode.Location = New System.Drawing.Point(908, 273)
    Me.btnGenerateBarcode.Name = "btnGenerateBarcode"
    Me.btnGenerateBarcode.Size = New System.Drawing.Size(105, 21)
    Me.btnGenerateBarcode.TabIndex = 10
    Me.btnGenerateBarcode.Text = "Generate Barcode"
    Me.btnGenerateBarcode.UseVisualStyleBackColor = True
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.grdDtlRecords)
    Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
    Me.GroupBox2.Controls.Add(Me.btnRates)
    Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.GroupBox2.Location = New System.Drawing.Point(8, 292)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(1005, 232)
    Me.GroupBox2.TabIndex = 9
    Me.GroupBox2.TabStop = False
    '
    'grdDtlRecords
    '
    Me.grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
    DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
    Me.grdDtlRecords.DesignTimeLayout = DesignTimeLayout
    Me.grdDtlRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.grdDtlRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.grdDtlRecords.GroupByBoxVisible = False
    Me.grdDtlRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.grdDtlRecords.Location = New System.Drawing.Point(6, 50)
    Me.grdDtlRecords.Name = "grdDtlRecords"
    Me.grdDtlRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.grdDtlRecords.ShowErrors = False
    Me.grdDtlRecords.Size = New System.Drawing.Size(993, 182)
    Me.grdDtlRecords.TabIndex = 4
    Me.grdDtlRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
    Me.grdDtlRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
    '
    'UiCtrlGridBar1
    '
    Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 19)
    Me.UiCtrlGridBar1.MyGrid = Me.grdDtlRecords
    Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
    Me.UiCtrlGridBar1.Size = New System.Drawing.Size(913, 25)
    Me.UiCtrlGridBar1.TabIndex = 6
    Me.UiCtrlGridBar1.TabStop = False
    '
    'btnRates
    '
    Me.btnRates.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnRates.Location = New System.Drawing.Point(925, 19)
    Me.btnRates.Name = "btnRates"
    Me.btnRates.Size = New System.Drawing.Size(74, 25)
    Me.btnRates.TabIndex = 10
    Me.btnRates.Text = "Clear Rates"
    Me.btnRates.UseVisualStyleBackColor = True
    '
    'gboxProduct
    '
    Me.gboxProduct.Controls.Add(Me.cboPO)
    Me.gboxProduct.Controls.Add(Me.uiCtrlProductCode)
    Me.gboxProduct.Controls.Add(Me.chkKeepFocus)
    Me.gboxProduct.Controls.Add(Me.chkHoldProduct)
    Me.gboxProduct.Controls.Add(Me.cboLineItem)
    Me.gboxProduct.Controls.Add(Me.lblPO)
    Me.gboxProduct.Controls.Add(Me.lblLineItem)
    Me.gboxProduct.Controls.Add(Me.lblProduct)
    Me.gboxProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.gboxProduct.Location = New System.Drawing.Point(8, 164)
    Me.gboxProduct.Name = "gboxProduct"
    Me.gboxProduct.Size = New System.Drawing.Size(523, 84)
    Me.gboxProduct.TabIndex = 1
    Me.gboxProduct.TabStop = False
    '
    'cboPO
    '
    DesignTimeLayout1.LayoutString = resources.GetString("cboPO_DesignTimeLayout.LayoutString")
    Me.cboPO.DesignTimeLayout = DesignTimeLayout1
    Me.cboPO.Location = New System.Drawing.Point(360, 15)
    Me.cboPO.Name = "cboPO"
    Me.cboPO.SelectedIndex = -1
    Me.cboPO.SelectedItem = Nothing
    Me.cboPO.Size = New System.Drawing.Size(150, 20)
    Me.cboPO.TabIndex = 2
    Me.cboPO.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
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
    Me.uiCtrlProductCode.Location = New System.Drawing.Point(91, 52)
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
    Me.cboLineItem.Location = New System.Drawing.Point(91, 19)
    Me.cboLineItem.Name = "cboLineItem"
    Me.cboLineItem.Size = New System.Drawing.Size(170, 21)
    Me.cboLineItem.TabIndex = 0
    '
    'chkKeepFocus
    '
    Me.chkKeepFocus.AutoSize = True
    Me.chkKeepFocus.Location = New System.Drawing.Point(427, 52)
    Me.chkKeepFocus.Name = "chkKeepFocus"
    Me.chkKeepFocus.Size = New System.Drawing.Size(83, 17)
    Me.chkKeepFocus.TabIndex = 4
    Me.chkKeepFocus.Text = "Keep Focus"
    Me.chkKeepFocus.UseVisualStyleBackColor = True
    '
    'chkHoldProduct
    '
    Me.chkHoldProduct.AutoSize = True
    Me.chkHoldProduct.Location = New System.Drawing.Point(316, 52)
    Me.chkHoldProduct.Name = "chkHoldProduct"
    Me.chkHoldProduct.Size = New System.Drawing.Size(113, 17)
    Me.chkHoldProduct.TabIndex = 3
    Me.chkHoldProduct.Text = "Hold Product Help"
    Me.chkHoldProduct.UseVisualStyleBackColor = True
    '
    'lblPO
    '
    Me.lblPO.AutoSize = True
    Me.lblPO.Location = New System.Drawing.Point(273, 19)
    Me.lblPO.Name = "lblPO"
    Me.lblPO.Size = New System.Drawing.Size(81, 13)
    Me.lblPO.TabIndex = 10
    Me.lblPO.Text = "Purchase Order"
    '
    'lblLineItem
    '
    Me.lblLineItem.Location = New System.Drawing.Point(8, 19)
    Me.lblLineItem.Name = "lblLineItem"
    Me.lblLineItem.Size = New System.Drawing.Size(100, 15)
    Me.lblLineItem.TabIndex = 10
    Me.lblLineItem.Text = "Line Item"
    '
    'lblProduct
    '
    Me.lblProduct.Location = New System.Drawing.Point(8, 52)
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
    Me.GroupBox5.Location = New System.Drawing.Point(537, 164)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(476, 84)
    Me.GroupBox5.TabIndex = 1
    Me.GroupBox5.TabStop = False
    '
    'chkProductDetail
    '
    Me.chkProductDetail.AutoSize = True
    Me.chkProductDetail.Location = New System.Drawing.Point(6, 15)
    Me.chkProductDetail.Name = "chkProductDetail"
    Me.chkProductDetail.Size = New System.Drawing.Size(123, 17)
    Me.chkProductDetail.TabIndex = 0
    Me.chkProductDetail.Text = "Show Product Detail"
    Me.chkProductDetail.UseVisualStyleBackColor = True
    '
    'chkDiscount
    '
    Me.chkDiscount.AutoSize = True
    Me.chkDiscount.Location = New System.Drawing.Point(259, 14)
    Me.chkDiscount.Name = "chkDiscount"
    Me.chkDiscount.Size = New System.Drawing.Size(199, 17)
    Me.chkDiscount.TabIndex = 3
    Me.chkDiscount.Text = "Show Discount and Sales Tax Detail"
    Me.chkDiscount.UseVisualStyleBackColor = True
    Me.chkDiscount.Visible = False
    '
    'chkFOC
    '
    Me.chkFOC.AutoSize = True
    Me.chkFOC.Location = New System.Drawing.Point(6, 61)
    Me.chkFOC.Name = "chkFOC"
    Me.chkFOC.Size = New System.Drawing.Size(115, 17)
    Me.chkFOC.TabIndex = 2
    Me.chkFOC.Text = "Show FOC Column"
    Me.chkFOC.UseVisualStyleBackColor = True
    Me.chkFOC.Visible = False
    '
    'chkPOHistory
    '
    Me.chkPOHistory.AutoSize = True
    Me.chkPOHistory.Location = New System.Drawing.Point(6, 38)
    Me.chkPOHistory.Name = "chkPOHistory"
    Me.chkPOHistory.Size = New System.Drawing.Size(106, 17)
    Me.chkPOHistory.TabIndex = 1
    Me.chkPOHistory.Text = "Show PO History"
    Me.chkPOHistory.UseVisualStyleBackColor = True
    '
    'chkConversionDetail
    '
    Me.chkConversionDetail.AutoSize = True
    Me.chkConversionDetail.Location = New System.Drawing.Point(259, 37)
    Me.chkConversionDetail.Name = "chkConversionDetail"
    Me.chkConversionDetail.Size = New System.Drawing.Size(139, 17)
    Me.chkConversionDetail.TabIndex = 4
    Me.chkConversionDetail.Text = "Show Conversion Detail"
    Me.chkConversionDetail.UseVisualStyleBackColor = True
    Me.chkConversionDetail.Visible = False
    '
    'GroupBox1
    '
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
    'UiCtrlAddSupplier1
    '
    Me.UiCtrlAddSupplier1.Location = New System.Drawing.Point(206, 19)
    Me.UiCtrlAddSupplier1.Name = "UiCtrlAddSupplier1"
    Me.UiCtrlAddSupplier1.Size = New System.Drawing.Size(20, 20)
    Me.UiCtrlAddSupplier1.SupplierCombo = Me.cboSupplier
    Me.UiCtrlAddSupplier1.TabIndex = 22
    '
    'cboSupplier
    '
    Me.cboSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.cboSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
    Me.cboSupplier.FormattingEnabled = True
    Me.cboSupplier.Location = New System.Drawing.Point(59, 18)
    Me.cboSupplier.Name = "cboSupplier"
    Me.cboSupplier.Size = New System.Drawing.Size(146, 21)
    Me.cboSupplier.TabIndex = 0
    '
    'rdoCash
    '
    Me.rdoCash.AutoSize = True
    Me.rdoCash.Checked = True
    Me.rdoCash.Cursor = System.Windows.Forms.Cursors.Default
    Me.rdoCash.Location = New System.Drawing.Point(307, 47)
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
    Me.dtpDueDate.Location = New System.Drawing.Point(307, 17)
    Me.dtpDueDate.Name = "dtpDueDate"
    Me.dtpDueDate.Size = New System.Drawing.Size(146, 20)
    Me.dtpDueDate.TabIndex = 5
    '
    'dtpBillDate
    '
    Me.dtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpBillDate.Location = New System.Drawing.Point(59, 122)
    Me.dtpBillDate.Name = "dtpBillDate"
    Me.dtpBillDate.Size = New System.Drawing.Size(146, 20)
    Me.dtpBillDate.TabIndex = 4
    '
    'dtpDate
    '
    Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpDate.Location = New System.Drawing.Point(59, 71)
    Me.dtpDate.Name = "dtpDate"
    Me.dtpDate.Size = New System.Drawing.Size(146, 20)
    Me.dtpDate.TabIndex = 2
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(492, 100)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(83, 13)
    Me.Label6.TabIndex = 19
    Me.Label6.Text = "Freight Expense"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(492, 76)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(89, 13)
    Me.Label5.TabIndex = 19
    Me.Label5.Text = "Loading Expense"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(492, 46)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(81, 13)
    Me.Label4.TabIndex = 19
    Me.Label4.Text = "Invoice Amount"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(757, 128)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(70, 13)
    Me.Label11.TabIndex = 19
    Me.Label11.Text = "Total Amount"
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(759, 102)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(54, 13)
    Me.Label10.TabIndex = 19
    Me.Label10.Text = "Sales Tax"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(757, 76)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(68, 13)
    Me.Label9.TabIndex = 19
    Me.Label9.Text = "Sales Tax(%)"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(757, 49)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(61, 13)
    Me.Label8.TabIndex = 19
    Me.Label8.Text = "Adj Amount"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(757, 22)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(77, 13)
    Me.Label7.TabIndex = 19
    Me.Label7.Text = "Other Expense"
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
    Me.TabGRN.TabIndex = 0
    '
    'frmGRNMatrix
    '
    Me.AccessibleDescription = "True"
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1028, 744)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.TabGRN)
    Me.KeyPreview = True
    Me.Name = "frmGRNMatrix"
    Me.Text = "Good Receipt Notes Matrix"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.GroupBox7.ResumeLayout(False)
    CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    Me.GroupBox8.ResumeLayout(False)
    Me.GroupBox8.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox3.ResumeLayout(False)
    Me.TabpgRecords.ResumeLayout(False)
    Me.TabPgPurchaseOrder.ResumeLayout(False)
    Me.TabPgPurchaseOrder.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    CType(Me.grdDtlRecords, System.ComponentModel.ISupportInitialize).EndInit()
    Me.gboxProduct.ResumeLayout(False)
    Me.gboxProduct.PerformLayout()
    CType(Me.cboPO, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.TabGRN.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
