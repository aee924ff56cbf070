Partial Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhysicalAudit))
        Dim grdLineItems_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.TabPhysicalAudit = New System.Windows.Forms.TabControl()
        Me.TabPgPhysicalAudit = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnCheckSum = New System.Windows.Forms.Button()
        Me.btnCriteriaLoader = New System.Windows.Forms.Button()
        Me.chkProductDetail = New System.Windows.Forms.CheckBox()
        Me.cboOptions = New System.Windows.Forms.ComboBox()
        Me.btnCopyQuantity = New System.Windows.Forms.Button()
        Me.btnFillAllProducts = New System.Windows.Forms.Button()
        Me.lblProductCode = New System.Windows.Forms.Label()
        Me.grpBoxReIndex = New System.Windows.Forms.GroupBox()
        Me.lblShopReIndex = New System.Windows.Forms.Label()
        Me.btnCancelReIndex = New System.Windows.Forms.Button()
        Me.btnReIndex = New System.Windows.Forms.Button()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnFirstLoad = New System.Windows.Forms.Button()
        Me.lblCurrentDateValue = New System.Windows.Forms.Label()
        Me.lblCurrentDate = New System.Windows.Forms.Label()
        Me.dtPhysicalAuditDate = New System.Windows.Forms.DateTimePicker()
        Me.lblPhysicalAuditDate = New System.Windows.Forms.Label()
        Me.grpBoxMiscOperations = New System.Windows.Forms.GroupBox()
        Me.btnInvDifference = New System.Windows.Forms.Button()
        Me.btnDaySummary = New System.Windows.Forms.Button()
        Me.btnShopReindex = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnImplementAudit = New System.Windows.Forms.Button()
        Me.grdLineItems = New Janus.Windows.GridEX.GridEX()
        Me.grpBoxLineItems = New System.Windows.Forms.GroupBox()
        Me.btnInvertLineItems = New System.Windows.Forms.Button()
        Me.btnAllLineItems = New System.Windows.Forms.Button()
        Me.TabPgPhyInvDiff = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblTotalNotInPhysical = New System.Windows.Forms.Label()
        Me.lblTotalNotInShop = New System.Windows.Forms.Label()
        Me.lstViewNotInPhy = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblNotInPhyInv = New System.Windows.Forms.Label()
        Me.lstViewNotInShops = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblNotInShops = New System.Windows.Forms.Label()
        Me.grdInvDifference = New Janus.Windows.GridEX.GridEX()
        Me.TabPageDaySummary = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnHighlightProduct = New System.Windows.Forms.Button()
        Me.btnResetPhysicalQty = New System.Windows.Forms.Button()
        Me.chkShowDetail = New System.Windows.Forms.CheckBox()
        Me.grpBoxReportDetail = New System.Windows.Forms.GroupBox()
        Me.optBoth = New System.Windows.Forms.RadioButton()
        Me.optOnlyAmt = New System.Windows.Forms.RadioButton()
        Me.optOnlyQty = New System.Windows.Forms.RadioButton()
        Me.grdDaySummaryReport = New Janus.Windows.GridEX.GridEX()
        Me.grpBoxShopInfo = New System.Windows.Forms.GroupBox()
        Me.btnGenerateReport = New System.Windows.Forms.Button()
        Me.dtToDate = New System.Windows.Forms.DateTimePicker()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.lstBoxShops = New System.Windows.Forms.ListBox()
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDateRange = New System.Windows.Forms.Label()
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
        Me.grpSearchLoader = New System.Windows.Forms.GroupBox()
        Me.btnCancelSearch = New System.Windows.Forms.Button()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.UiCtrlReportCriteria1 = New Zenbevel.uiCtrlReportCriteria()
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.UiCtrlSessions1 = New Zenbevel.uiCtrlSessions()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar()
        Me.TabPhysicalAudit.SuspendLayout()
        Me.TabPgPhysicalAudit.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBoxReIndex.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxMiscOperations.SuspendLayout()
        CType(Me.grdLineItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxLineItems.SuspendLayout()
        Me.TabPgPhyInvDiff.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdInvDifference, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageDaySummary.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpBoxReportDetail.SuspendLayout()
        CType(Me.grdDaySummaryReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxShopInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpSearchLoader.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPhysicalAudit
        '
        Me.TabPhysicalAudit.Controls.Add(Me.TabPgPhysicalAudit)
        Me.TabPhysicalAudit.Controls.Add(Me.TabPgPhyInvDiff)
        Me.TabPhysicalAudit.Controls.Add(Me.TabPageDaySummary)
        Me.TabPhysicalAudit.Location = New System.Drawing.Point(0, 0)
        Me.TabPhysicalAudit.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPhysicalAudit.Name = "TabPhysicalAudit"
        Me.TabPhysicalAudit.Padding = New System.Drawing.Point(0, 0)
        Me.TabPhysicalAudit.SelectedIndex = 0
        Me.TabPhysicalAudit.Size = New System.Drawing.Size(1028, 560)
        Me.TabPhysicalAudit.TabIndex = 1
        '
        'TabPgPhysicalAudit
        '
        Me.TabPgPhysicalAudit.Controls.Add(Me.GroupBox2)
        Me.TabPgPhysicalAudit.Controls.Add(Me.GroupBox1)
        Me.TabPgPhysicalAudit.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPhysicalAudit.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPhysicalAudit.Name = "TabPgPhysicalAudit"
        Me.TabPgPhysicalAudit.Size = New System.Drawing.Size(1020, 534)
        Me.TabPgPhysicalAudit.TabIndex = 0
        Me.TabPgPhysicalAudit.Text = "Physical Audit"
        Me.TabPgPhysicalAudit.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnCheckSum)
        Me.GroupBox2.Controls.Add(Me.btnCriteriaLoader)
        Me.GroupBox2.Controls.Add(Me.chkProductDetail)
        Me.GroupBox2.Controls.Add(Me.cboOptions)
        Me.GroupBox2.Controls.Add(Me.btnCopyQuantity)
        Me.GroupBox2.Controls.Add(Me.btnFillAllProducts)
        Me.GroupBox2.Controls.Add(Me.UiCtrlProductCode1)
        Me.GroupBox2.Controls.Add(Me.lblProductCode)
        Me.GroupBox2.Controls.Add(Me.grpBoxReIndex)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(243, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(768, 571)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'btnCheckSum
        '
        Me.btnCheckSum.Location = New System.Drawing.Point(263, 30)
        Me.btnCheckSum.Name = "btnCheckSum"
        Me.btnCheckSum.Size = New System.Drawing.Size(75, 23)
        Me.btnCheckSum.TabIndex = 19
        Me.btnCheckSum.Text = "CheckSum"
        Me.btnCheckSum.UseVisualStyleBackColor = True
        '
        'btnCriteriaLoader
        '
        Me.btnCriteriaLoader.Image = CType(resources.GetObject("btnCriteriaLoader.Image"), System.Drawing.Image)
        Me.btnCriteriaLoader.Location = New System.Drawing.Point(222, 23)
        Me.btnCriteriaLoader.Name = "btnCriteriaLoader"
        Me.btnCriteriaLoader.Size = New System.Drawing.Size(36, 30)
        Me.btnCriteriaLoader.TabIndex = 18
        Me.btnCriteriaLoader.Tag = "HideText"
        Me.btnCriteriaLoader.UseVisualStyleBackColor = True
        '
        'chkProductDetail
        '
        Me.chkProductDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProductDetail.Location = New System.Drawing.Point(535, 7)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(105, 17)
        Me.chkProductDetail.TabIndex = 15
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'cboOptions
        '
        Me.cboOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOptions.FormattingEnabled = True
        Me.cboOptions.Location = New System.Drawing.Point(646, 7)
        Me.cboOptions.Name = "cboOptions"
        Me.cboOptions.Size = New System.Drawing.Size(116, 21)
        Me.cboOptions.TabIndex = 16
        '
        'btnCopyQuantity
        '
        Me.btnCopyQuantity.Image = CType(resources.GetObject("btnCopyQuantity.Image"), System.Drawing.Image)
        Me.btnCopyQuantity.Location = New System.Drawing.Point(182, 23)
        Me.btnCopyQuantity.Name = "btnCopyQuantity"
        Me.btnCopyQuantity.Size = New System.Drawing.Size(36, 30)
        Me.btnCopyQuantity.TabIndex = 6
        Me.btnCopyQuantity.Tag = "HideText"
        Me.btnCopyQuantity.UseVisualStyleBackColor = True
        '
        'btnFillAllProducts
        '
        Me.btnFillAllProducts.Image = CType(resources.GetObject("btnFillAllProducts.Image"), System.Drawing.Image)
        Me.btnFillAllProducts.Location = New System.Drawing.Point(145, 23)
        Me.btnFillAllProducts.Name = "btnFillAllProducts"
        Me.btnFillAllProducts.Size = New System.Drawing.Size(36, 30)
        Me.btnFillAllProducts.TabIndex = 5
        Me.btnFillAllProducts.Tag = "HideText"
        Me.btnFillAllProducts.UseVisualStyleBackColor = True
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(6, 13)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(74, 15)
        Me.lblProductCode.TabIndex = 0
        Me.lblProductCode.Text = "Product Code"
        '
        'grpBoxReIndex
        '
        Me.grpBoxReIndex.Controls.Add(Me.lblShopReIndex)
        Me.grpBoxReIndex.Controls.Add(Me.btnCancelReIndex)
        Me.grpBoxReIndex.Controls.Add(Me.btnReIndex)
        Me.grpBoxReIndex.Controls.Add(Me.txtPassword)
        Me.grpBoxReIndex.Controls.Add(Me.lblPassword)
        Me.grpBoxReIndex.Location = New System.Drawing.Point(263, 237)
        Me.grpBoxReIndex.Name = "grpBoxReIndex"
        Me.grpBoxReIndex.Size = New System.Drawing.Size(176, 77)
        Me.grpBoxReIndex.TabIndex = 17
        Me.grpBoxReIndex.TabStop = False
        Me.grpBoxReIndex.Visible = False
        '
        'lblShopReIndex
        '
        Me.lblShopReIndex.AutoSize = True
        Me.lblShopReIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopReIndex.Location = New System.Drawing.Point(6, 3)
        Me.lblShopReIndex.Name = "lblShopReIndex"
        Me.lblShopReIndex.Size = New System.Drawing.Size(129, 20)
        Me.lblShopReIndex.TabIndex = 1
        Me.lblShopReIndex.Text = "Shop Re-Index"
        '
        'btnCancelReIndex
        '
        Me.btnCancelReIndex.Location = New System.Drawing.Point(94, 46)
        Me.btnCancelReIndex.Name = "btnCancelReIndex"
        Me.btnCancelReIndex.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelReIndex.TabIndex = 20
        Me.btnCancelReIndex.Text = "Cancel"
        Me.btnCancelReIndex.UseVisualStyleBackColor = True
        '
        'btnReIndex
        '
        Me.btnReIndex.Location = New System.Drawing.Point(18, 46)
        Me.btnReIndex.Name = "btnReIndex"
        Me.btnReIndex.Size = New System.Drawing.Size(75, 23)
        Me.btnReIndex.TabIndex = 19
        Me.btnReIndex.Text = "Ok"
        Me.btnReIndex.UseVisualStyleBackColor = True
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(94, 25)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(75, 20)
        Me.txtPassword.TabIndex = 18
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(7, 26)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(81, 13)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Enter Password"
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 59)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(759, 465)
        Me.grdAllRecords.TabIndex = 5
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnFirstLoad)
        Me.GroupBox1.Controls.Add(Me.lblCurrentDateValue)
        Me.GroupBox1.Controls.Add(Me.lblCurrentDate)
        Me.GroupBox1.Controls.Add(Me.UiCtrlSessions1)
        Me.GroupBox1.Controls.Add(Me.dtPhysicalAuditDate)
        Me.GroupBox1.Controls.Add(Me.lblPhysicalAuditDate)
        Me.GroupBox1.Controls.Add(Me.grpBoxMiscOperations)
        Me.GroupBox1.Controls.Add(Me.grdLineItems)
        Me.GroupBox1.Controls.Add(Me.grpBoxLineItems)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(226, 521)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnFirstLoad
        '
        Me.btnFirstLoad.BackColor = System.Drawing.Color.Red
        Me.btnFirstLoad.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFirstLoad.Location = New System.Drawing.Point(163, 37)
        Me.btnFirstLoad.Name = "btnFirstLoad"
        Me.btnFirstLoad.Size = New System.Drawing.Size(57, 23)
        Me.btnFirstLoad.TabIndex = 10
        Me.btnFirstLoad.Text = "Load Inv"
        Me.btnFirstLoad.UseVisualStyleBackColor = False
        '
        'lblCurrentDateValue
        '
        Me.lblCurrentDateValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentDateValue.Location = New System.Drawing.Point(88, 42)
        Me.lblCurrentDateValue.Name = "lblCurrentDateValue"
        Me.lblCurrentDateValue.Size = New System.Drawing.Size(97, 20)
        Me.lblCurrentDateValue.TabIndex = 9
        Me.lblCurrentDateValue.Text = "Date.Now"
        '
        'lblCurrentDate
        '
        Me.lblCurrentDate.Location = New System.Drawing.Point(6, 42)
        Me.lblCurrentDate.Name = "lblCurrentDate"
        Me.lblCurrentDate.Size = New System.Drawing.Size(88, 20)
        Me.lblCurrentDate.TabIndex = 8
        Me.lblCurrentDate.Text = "Current Date >>"
        '
        'dtPhysicalAuditDate
        '
        Me.dtPhysicalAuditDate.CustomFormat = ""
        Me.dtPhysicalAuditDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPhysicalAuditDate.Location = New System.Drawing.Point(91, 13)
        Me.dtPhysicalAuditDate.Name = "dtPhysicalAuditDate"
        Me.dtPhysicalAuditDate.Size = New System.Drawing.Size(97, 20)
        Me.dtPhysicalAuditDate.TabIndex = 1
        '
        'lblPhysicalAuditDate
        '
        Me.lblPhysicalAuditDate.Location = New System.Drawing.Point(6, 16)
        Me.lblPhysicalAuditDate.Name = "lblPhysicalAuditDate"
        Me.lblPhysicalAuditDate.Size = New System.Drawing.Size(73, 20)
        Me.lblPhysicalAuditDate.TabIndex = 0
        Me.lblPhysicalAuditDate.Text = "Audit Date"
        '
        'grpBoxMiscOperations
        '
        Me.grpBoxMiscOperations.Controls.Add(Me.btnInvDifference)
        Me.grpBoxMiscOperations.Controls.Add(Me.btnDaySummary)
        Me.grpBoxMiscOperations.Controls.Add(Me.btnShopReindex)
        Me.grpBoxMiscOperations.Controls.Add(Me.btnSearch)
        Me.grpBoxMiscOperations.Controls.Add(Me.btnImplementAudit)
        Me.grpBoxMiscOperations.Location = New System.Drawing.Point(6, 372)
        Me.grpBoxMiscOperations.Name = "grpBoxMiscOperations"
        Me.grpBoxMiscOperations.Size = New System.Drawing.Size(211, 117)
        Me.grpBoxMiscOperations.TabIndex = 4
        Me.grpBoxMiscOperations.TabStop = False
        '
        'btnInvDifference
        '
        Me.btnInvDifference.Location = New System.Drawing.Point(109, 11)
        Me.btnInvDifference.Name = "btnInvDifference"
        Me.btnInvDifference.Size = New System.Drawing.Size(93, 27)
        Me.btnInvDifference.TabIndex = 9
        Me.btnInvDifference.Text = "Inv. Difference"
        Me.btnInvDifference.UseVisualStyleBackColor = True
        '
        'btnDaySummary
        '
        Me.btnDaySummary.Location = New System.Drawing.Point(48, 78)
        Me.btnDaySummary.Name = "btnDaySummary"
        Me.btnDaySummary.Size = New System.Drawing.Size(117, 27)
        Me.btnDaySummary.TabIndex = 12
        Me.btnDaySummary.Text = "Day Summary Report"
        Me.btnDaySummary.UseVisualStyleBackColor = True
        '
        'btnShopReindex
        '
        Me.btnShopReindex.Location = New System.Drawing.Point(9, 45)
        Me.btnShopReindex.Name = "btnShopReindex"
        Me.btnShopReindex.Size = New System.Drawing.Size(94, 27)
        Me.btnShopReindex.TabIndex = 10
        Me.btnShopReindex.Text = "Shop Re-Index"
        Me.btnShopReindex.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(109, 45)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(92, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnImplementAudit
        '
        Me.btnImplementAudit.Location = New System.Drawing.Point(9, 11)
        Me.btnImplementAudit.Name = "btnImplementAudit"
        Me.btnImplementAudit.Size = New System.Drawing.Size(94, 27)
        Me.btnImplementAudit.TabIndex = 8
        Me.btnImplementAudit.Text = "Implement Audit"
        Me.btnImplementAudit.UseVisualStyleBackColor = True
        '
        'grdLineItems
        '
        Me.grdLineItems.AutomaticSort = False
        Me.grdLineItems.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdLineItems_DesignTimeLayout.LayoutString = resources.GetString("grdLineItems_DesignTimeLayout.LayoutString")
        Me.grdLineItems.DesignTimeLayout = grdLineItems_DesignTimeLayout
        Me.grdLineItems.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdLineItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdLineItems.GroupByBoxVisible = False
        Me.grdLineItems.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdLineItems.Location = New System.Drawing.Point(15, 81)
        Me.grdLineItems.Name = "grdLineItems"
        Me.grdLineItems.Size = New System.Drawing.Size(170, 220)
        Me.grdLineItems.TabIndex = 2
        '
        'grpBoxLineItems
        '
        Me.grpBoxLineItems.Controls.Add(Me.btnInvertLineItems)
        Me.grpBoxLineItems.Controls.Add(Me.btnAllLineItems)
        Me.grpBoxLineItems.Location = New System.Drawing.Point(9, 66)
        Me.grpBoxLineItems.Name = "grpBoxLineItems"
        Me.grpBoxLineItems.Size = New System.Drawing.Size(208, 242)
        Me.grpBoxLineItems.TabIndex = 2
        Me.grpBoxLineItems.TabStop = False
        Me.grpBoxLineItems.Text = "Line Items"
        '
        'btnInvertLineItems
        '
        Me.btnInvertLineItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvertLineItems.Location = New System.Drawing.Point(182, 37)
        Me.btnInvertLineItems.Margin = New System.Windows.Forms.Padding(0)
        Me.btnInvertLineItems.Name = "btnInvertLineItems"
        Me.btnInvertLineItems.Size = New System.Drawing.Size(20, 22)
        Me.btnInvertLineItems.TabIndex = 4
        Me.btnInvertLineItems.Tag = "HideText"
        Me.btnInvertLineItems.Text = "I"
        Me.btnInvertLineItems.UseVisualStyleBackColor = True
        '
        'btnAllLineItems
        '
        Me.btnAllLineItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllLineItems.Location = New System.Drawing.Point(182, 13)
        Me.btnAllLineItems.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAllLineItems.Name = "btnAllLineItems"
        Me.btnAllLineItems.Size = New System.Drawing.Size(20, 22)
        Me.btnAllLineItems.TabIndex = 3
        Me.btnAllLineItems.Tag = "HideText"
        Me.btnAllLineItems.Text = "A"
        Me.btnAllLineItems.UseVisualStyleBackColor = True
        '
        'TabPgPhyInvDiff
        '
        Me.TabPgPhyInvDiff.Controls.Add(Me.GroupBox3)
        Me.TabPgPhyInvDiff.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPhyInvDiff.Name = "TabPgPhyInvDiff"
        Me.TabPgPhyInvDiff.Size = New System.Drawing.Size(1020, 534)
        Me.TabPgPhyInvDiff.TabIndex = 1
        Me.TabPgPhyInvDiff.Text = "Inventory Difference"
        Me.TabPgPhyInvDiff.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblTotalNotInPhysical)
        Me.GroupBox3.Controls.Add(Me.lblTotalNotInShop)
        Me.GroupBox3.Controls.Add(Me.lstViewNotInPhy)
        Me.GroupBox3.Controls.Add(Me.lblNotInPhyInv)
        Me.GroupBox3.Controls.Add(Me.lstViewNotInShops)
        Me.GroupBox3.Controls.Add(Me.lblNotInShops)
        Me.GroupBox3.Controls.Add(Me.grdInvDifference)
        Me.GroupBox3.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1008, 523)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'lblTotalNotInPhysical
        '
        Me.lblTotalNotInPhysical.AutoSize = True
        Me.lblTotalNotInPhysical.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalNotInPhysical.Location = New System.Drawing.Point(830, 502)
        Me.lblTotalNotInPhysical.Name = "lblTotalNotInPhysical"
        Me.lblTotalNotInPhysical.Size = New System.Drawing.Size(71, 15)
        Me.lblTotalNotInPhysical.TabIndex = 7
        Me.lblTotalNotInPhysical.Text = "Products: "
        '
        'lblTotalNotInShop
        '
        Me.lblTotalNotInShop.AutoSize = True
        Me.lblTotalNotInShop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalNotInShop.Location = New System.Drawing.Point(830, 249)
        Me.lblTotalNotInShop.Name = "lblTotalNotInShop"
        Me.lblTotalNotInShop.Size = New System.Drawing.Size(71, 15)
        Me.lblTotalNotInShop.TabIndex = 5
        Me.lblTotalNotInShop.Text = "Products: "
        '
        'lstViewNotInPhy
        '
        Me.lstViewNotInPhy.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstViewNotInPhy.GridLines = True
        Me.lstViewNotInPhy.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstViewNotInPhy.Location = New System.Drawing.Point(830, 311)
        Me.lstViewNotInPhy.MultiSelect = False
        Me.lstViewNotInPhy.Name = "lstViewNotInPhy"
        Me.lstViewNotInPhy.Size = New System.Drawing.Size(156, 188)
        Me.lstViewNotInPhy.TabIndex = 7
        Me.lstViewNotInPhy.UseCompatibleStateImageBehavior = False
        Me.lstViewNotInPhy.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Product Code"
        Me.ColumnHeader1.Width = 151
        '
        'lblNotInPhyInv
        '
        Me.lblNotInPhyInv.Location = New System.Drawing.Point(830, 294)
        Me.lblNotInPhyInv.Name = "lblNotInPhyInv"
        Me.lblNotInPhyInv.Size = New System.Drawing.Size(88, 14)
        Me.lblNotInPhyInv.TabIndex = 6
        Me.lblNotInPhyInv.Text = "Not In Physical"
        '
        'lstViewNotInShops
        '
        Me.lstViewNotInShops.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lstViewNotInShops.GridLines = True
        Me.lstViewNotInShops.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstViewNotInShops.Location = New System.Drawing.Point(830, 60)
        Me.lstViewNotInShops.Name = "lstViewNotInShops"
        Me.lstViewNotInShops.Size = New System.Drawing.Size(156, 186)
        Me.lstViewNotInShops.TabIndex = 4
        Me.lstViewNotInShops.UseCompatibleStateImageBehavior = False
        Me.lstViewNotInShops.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 151
        '
        'lblNotInShops
        '
        Me.lblNotInShops.Location = New System.Drawing.Point(830, 40)
        Me.lblNotInShops.Name = "lblNotInShops"
        Me.lblNotInShops.Size = New System.Drawing.Size(77, 14)
        Me.lblNotInShops.TabIndex = 3
        Me.lblNotInShops.Text = "Not In Shops"
        '
        'grdInvDifference
        '
        Me.grdInvDifference.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdInvDifference.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdInvDifference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdInvDifference.GroupByBoxVisible = False
        Me.grdInvDifference.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdInvDifference.Location = New System.Drawing.Point(3, 40)
        Me.grdInvDifference.Name = "grdInvDifference"
        Me.grdInvDifference.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdInvDifference.Size = New System.Drawing.Size(808, 477)
        Me.grdInvDifference.TabIndex = 2
        Me.grdInvDifference.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdInvDifference.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'TabPageDaySummary
        '
        Me.TabPageDaySummary.Controls.Add(Me.GroupBox4)
        Me.TabPageDaySummary.Controls.Add(Me.grpBoxShopInfo)
        Me.TabPageDaySummary.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDaySummary.Name = "TabPageDaySummary"
        Me.TabPageDaySummary.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDaySummary.Size = New System.Drawing.Size(1020, 534)
        Me.TabPageDaySummary.TabIndex = 2
        Me.TabPageDaySummary.Text = "Day Summary Report"
        Me.TabPageDaySummary.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnHighlightProduct)
        Me.GroupBox4.Controls.Add(Me.btnResetPhysicalQty)
        Me.GroupBox4.Controls.Add(Me.chkShowDetail)
        Me.GroupBox4.Controls.Add(Me.grpBoxReportDetail)
        Me.GroupBox4.Controls.Add(Me.grdDaySummaryReport)
        Me.GroupBox4.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(192, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(822, 519)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'btnHighlightProduct
        '
        Me.btnHighlightProduct.BackColor = System.Drawing.Color.MediumPurple
        Me.btnHighlightProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnHighlightProduct.Location = New System.Drawing.Point(709, 17)
        Me.btnHighlightProduct.Name = "btnHighlightProduct"
        Me.btnHighlightProduct.Size = New System.Drawing.Size(105, 23)
        Me.btnHighlightProduct.TabIndex = 5
        Me.btnHighlightProduct.Text = "Highlight Product"
        Me.btnHighlightProduct.UseVisualStyleBackColor = False
        '
        'btnResetPhysicalQty
        '
        Me.btnResetPhysicalQty.BackColor = System.Drawing.Color.Red
        Me.btnResetPhysicalQty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnResetPhysicalQty.Location = New System.Drawing.Point(606, 17)
        Me.btnResetPhysicalQty.Name = "btnResetPhysicalQty"
        Me.btnResetPhysicalQty.Size = New System.Drawing.Size(89, 23)
        Me.btnResetPhysicalQty.TabIndex = 5
        Me.btnResetPhysicalQty.Text = "Reset Phy Qty"
        Me.btnResetPhysicalQty.UseVisualStyleBackColor = False
        '
        'chkShowDetail
        '
        Me.chkShowDetail.AutoSize = True
        Me.chkShowDetail.Location = New System.Drawing.Point(183, 17)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(93, 17)
        Me.chkShowDetail.TabIndex = 4
        Me.chkShowDetail.Text = "Product Detail"
        Me.chkShowDetail.UseVisualStyleBackColor = True
        '
        'grpBoxReportDetail
        '
        Me.grpBoxReportDetail.Controls.Add(Me.optBoth)
        Me.grpBoxReportDetail.Controls.Add(Me.optOnlyAmt)
        Me.grpBoxReportDetail.Controls.Add(Me.optOnlyQty)
        Me.grpBoxReportDetail.Location = New System.Drawing.Point(3, 8)
        Me.grpBoxReportDetail.Name = "grpBoxReportDetail"
        Me.grpBoxReportDetail.Size = New System.Drawing.Size(162, 34)
        Me.grpBoxReportDetail.TabIndex = 0
        Me.grpBoxReportDetail.TabStop = False
        Me.grpBoxReportDetail.Text = "Report Detail"
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Location = New System.Drawing.Point(111, 12)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(47, 17)
        Me.optBoth.TabIndex = 3
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Both"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'optOnlyAmt
        '
        Me.optOnlyAmt.AutoSize = True
        Me.optOnlyAmt.Location = New System.Drawing.Point(50, 12)
        Me.optOnlyAmt.Name = "optOnlyAmt"
        Me.optOnlyAmt.Size = New System.Drawing.Size(61, 17)
        Me.optOnlyAmt.TabIndex = 2
        Me.optOnlyAmt.TabStop = True
        Me.optOnlyAmt.Text = "Amount"
        Me.optOnlyAmt.UseVisualStyleBackColor = True
        '
        'optOnlyQty
        '
        Me.optOnlyQty.AutoSize = True
        Me.optOnlyQty.Location = New System.Drawing.Point(6, 12)
        Me.optOnlyQty.Name = "optOnlyQty"
        Me.optOnlyQty.Size = New System.Drawing.Size(41, 17)
        Me.optOnlyQty.TabIndex = 1
        Me.optOnlyQty.TabStop = True
        Me.optOnlyQty.Text = "Qty"
        Me.optOnlyQty.UseVisualStyleBackColor = True
        '
        'grdDaySummaryReport
        '
        Me.grdDaySummaryReport.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdDaySummaryReport.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDaySummaryReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDaySummaryReport.GroupByBoxVisible = False
        Me.grdDaySummaryReport.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDaySummaryReport.Location = New System.Drawing.Point(3, 68)
        Me.grdDaySummaryReport.Name = "grdDaySummaryReport"
        Me.grdDaySummaryReport.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDaySummaryReport.Size = New System.Drawing.Size(813, 443)
        Me.grdDaySummaryReport.TabIndex = 5
        Me.grdDaySummaryReport.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdDaySummaryReport.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'grpBoxShopInfo
        '
        Me.grpBoxShopInfo.Controls.Add(Me.btnGenerateReport)
        Me.grpBoxShopInfo.Controls.Add(Me.dtToDate)
        Me.grpBoxShopInfo.Controls.Add(Me.lblSeparator)
        Me.grpBoxShopInfo.Controls.Add(Me.lstBoxShops)
        Me.grpBoxShopInfo.Controls.Add(Me.dtFromDate)
        Me.grpBoxShopInfo.Controls.Add(Me.lblDateRange)
        Me.grpBoxShopInfo.Location = New System.Drawing.Point(7, 6)
        Me.grpBoxShopInfo.Name = "grpBoxShopInfo"
        Me.grpBoxShopInfo.Size = New System.Drawing.Size(179, 509)
        Me.grpBoxShopInfo.TabIndex = 0
        Me.grpBoxShopInfo.TabStop = False
        Me.grpBoxShopInfo.Text = "Shop Info"
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateReport.Location = New System.Drawing.Point(20, 259)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(150, 23)
        Me.btnGenerateReport.TabIndex = 5
        Me.btnGenerateReport.Text = "Generate Report >>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'dtToDate
        '
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(54, 215)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtToDate.TabIndex = 4
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(18, 219)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(20, 13)
        Me.lblSeparator.TabIndex = 4
        Me.lblSeparator.Text = "To"
        '
        'lstBoxShops
        '
        Me.lstBoxShops.FormattingEnabled = True
        Me.lstBoxShops.Location = New System.Drawing.Point(15, 23)
        Me.lstBoxShops.Name = "lstBoxShops"
        Me.lstBoxShops.Size = New System.Drawing.Size(155, 160)
        Me.lstBoxShops.TabIndex = 1
        '
        'dtFromDate
        '
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(54, 189)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(95, 20)
        Me.dtFromDate.TabIndex = 2
        '
        'lblDateRange
        '
        Me.lblDateRange.AutoSize = True
        Me.lblDateRange.Location = New System.Drawing.Point(18, 193)
        Me.lblDateRange.Name = "lblDateRange"
        Me.lblDateRange.Size = New System.Drawing.Size(30, 13)
        Me.lblDateRange.TabIndex = 3
        Me.lblDateRange.Text = "Date"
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
        Me.Panel1.TabIndex = 5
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
        'grpSearchLoader
        '
        Me.grpSearchLoader.Controls.Add(Me.btnCancelSearch)
        Me.grpSearchLoader.Controls.Add(Me.btnExecute)
        Me.grpSearchLoader.Controls.Add(Me.UiCtrlReportCriteria1)
        Me.grpSearchLoader.Location = New System.Drawing.Point(246, 89)
        Me.grpSearchLoader.Name = "grpSearchLoader"
        Me.grpSearchLoader.Size = New System.Drawing.Size(759, 328)
        Me.grpSearchLoader.TabIndex = 20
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
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode1.ApplyLineItemFilter = False
        Me.UiCtrlProductCode1.ClearAfterSelection = True
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = 0
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0.0R
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = Nothing
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = False
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(9, 33)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0.0R
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = 0
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ProductID = 0
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0.0R
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(133, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.Stock = 0.0R
        Me.UiCtrlProductCode1.TabIndex = 13
        Me.UiCtrlProductCode1.Tag = "IsRequired"
        Me.UiCtrlProductCode1.UsingForSessions = False
        Me.UiCtrlProductCode1.VAT = 0.0R
        Me.UiCtrlProductCode1.VatType = ""
        Me.UiCtrlProductCode1.VatValue = 0.0R
        Me.UiCtrlProductCode1.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(346, 30)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(416, 25)
        Me.UiCtrlGridBar1.TabIndex = 14
        Me.UiCtrlGridBar1.TabStop = False
        '
        'UiCtrlSessions1
        '
        Me.UiCtrlSessions1.Action = Nothing
        Me.UiCtrlSessions1.DispatchProducts = Nothing
        Me.UiCtrlSessions1.Location = New System.Drawing.Point(38, 329)
        Me.UiCtrlSessions1.Name = "UiCtrlSessions1"
        Me.UiCtrlSessions1.PhysicalInvChecks = Nothing
        Me.UiCtrlSessions1.Size = New System.Drawing.Size(147, 29)
        Me.UiCtrlSessions1.STRAction = Nothing
        Me.UiCtrlSessions1.SupplierInvoice = Nothing
        Me.UiCtrlSessions1.TabIndex = 7
        Me.UiCtrlSessions1.TblUpdates = Nothing
        Me.UiCtrlSessions1.UseFor = "Physical Audit"
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdInvDifference
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(807, 25)
        Me.UiCtrlGridBar2.TabIndex = 1
        Me.UiCtrlGridBar2.TabStop = False
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(3, 43)
        Me.UiCtrlGridBar3.MyGrid = Me.grdDaySummaryReport
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(813, 25)
        Me.UiCtrlGridBar3.TabIndex = 5
        Me.UiCtrlGridBar3.TabStop = False
        '
        'frmPhysicalAudit
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.grpSearchLoader)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabPhysicalAudit)
        Me.KeyPreview = True
        Me.Name = "frmPhysicalAudit"
        Me.Text = "Physical Audit"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabPhysicalAudit.ResumeLayout(False)
        Me.TabPgPhysicalAudit.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpBoxReIndex.ResumeLayout(False)
        Me.grpBoxReIndex.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBoxMiscOperations.ResumeLayout(False)
        CType(Me.grdLineItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxLineItems.ResumeLayout(False)
        Me.TabPgPhyInvDiff.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.grdInvDifference, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageDaySummary.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpBoxReportDetail.ResumeLayout(False)
        Me.grpBoxReportDetail.PerformLayout()
        CType(Me.grdDaySummaryReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxShopInfo.ResumeLayout(False)
        Me.grpBoxShopInfo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpSearchLoader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
