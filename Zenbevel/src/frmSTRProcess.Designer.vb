Partial Class frmSTRProcess
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSTRProcess))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblSTRStatusShow = New System.Windows.Forms.TextBox()
        Me.dtpIssueDate = New System.Windows.Forms.TextBox()
        Me.lblIssBy = New System.Windows.Forms.TextBox()
        Me.lblDeliveryModeInput = New System.Windows.Forms.TextBox()
        Me.lblReceiveShop = New System.Windows.Forms.TextBox()
        Me.lblSTRNumber = New System.Windows.Forms.TextBox()
        Me.lblDipatchShop = New System.Windows.Forms.TextBox()
        Me.lblMasterSTRNo = New System.Windows.Forms.TextBox()
        Me.btnUpdateDates = New System.Windows.Forms.Button()
        Me.btnComments = New System.Windows.Forms.Button()
        Me.grprptCriteria = New System.Windows.Forms.GroupBox()
        Me.chk_3inch = New System.Windows.Forms.CheckBox()
        Me.btnSTRPrintSKU = New System.Windows.Forms.Button()
        Me.btnPrintSTR = New System.Windows.Forms.Button()
        Me.frmReportRetailCostFrame = New System.Windows.Forms.GroupBox()
        Me.optRetailShow = New System.Windows.Forms.RadioButton()
        Me.optCostShow = New System.Windows.Forms.RadioButton()
        Me.optBoth = New System.Windows.Forms.RadioButton()
        Me.btnSTRPrintPrice = New System.Windows.Forms.Button()
        Me.optProductName = New System.Windows.Forms.RadioButton()
        Me.optProductCode = New System.Windows.Forms.RadioButton()
        Me.btnSTRPrintSS = New System.Windows.Forms.Button()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblIssueDate = New System.Windows.Forms.Label()
        Me.lblIssuedBy = New System.Windows.Forms.Label()
        Me.lblDeliveryMode = New System.Windows.Forms.Label()
        Me.lblSTRStatus = New System.Windows.Forms.Label()
        Me.lblSTRNo = New System.Windows.Forms.Label()
        Me.lblDispatchShop = New System.Windows.Forms.Label()
        Me.lblSTRMasterNunber = New System.Windows.Forms.Label()
        Me.lblReceive = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSTRDiscount = New System.Windows.Forms.Button()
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabSTRProcess = New System.Windows.Forms.TabControl()
        Me.TabPgSTRViewer = New System.Windows.Forms.TabPage()
        Me.grdResult = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstSTRChain = New System.Windows.Forms.ListView()
        Me.grpShowValues = New System.Windows.Forms.GroupBox()
        Me.optBothRC = New System.Windows.Forms.RadioButton()
        Me.optRetail = New System.Windows.Forms.RadioButton()
        Me.optCost = New System.Windows.Forms.RadioButton()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnCancelSTR = New System.Windows.Forms.Button()
        Me.btnShowAdjsutment = New System.Windows.Forms.Button()
        Me.grpFilterGrid = New System.Windows.Forms.GroupBox()
        Me.grpFilterDateRange = New System.Windows.Forms.GroupBox()
        Me.chkIsDateRangeForFilter = New System.Windows.Forms.CheckBox()
        Me.optReceive = New System.Windows.Forms.RadioButton()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.optIssue = New System.Windows.Forms.RadioButton()
        Me.lblDateSeperation = New System.Windows.Forms.Label()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.optDispatch = New System.Windows.Forms.RadioButton()
        Me.ddlDispatchShopFilter = New System.Windows.Forms.ComboBox()
        Me.lblDispatchShopFilter = New System.Windows.Forms.Label()
        Me.ddlReceiveShopFilter = New System.Windows.Forms.ComboBox()
        Me.lblReceiveShopFilter = New System.Windows.Forms.Label()
        Me.grpMasterNo = New System.Windows.Forms.GroupBox()
        Me.lblSTRNoDash = New System.Windows.Forms.Label()
        Me.txtMasterSTRNoTo = New System.Windows.Forms.TextBox()
        Me.chkISSTRNo = New System.Windows.Forms.CheckBox()
        Me.txtMasterSTRNoFrom = New System.Windows.Forms.TextBox()
        Me.lblMasterSTRNoFilter = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ddlSTRStatusFilter = New System.Windows.Forms.ComboBox()
        Me.lblSTRStatusFilter = New System.Windows.Forms.Label()
        Me.grpActivityType = New System.Windows.Forms.GroupBox()
        Me.optDispatchFilter = New System.Windows.Forms.RadioButton()
        Me.OptReceiveFilter = New System.Windows.Forms.RadioButton()
        Me.TabPgSTRReceiver = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.grpCartoonsDetail = New System.Windows.Forms.GroupBox()
        Me.btnCloseDialog = New System.Windows.Forms.Button()
        Me.txtCartoonsQuantity = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCartoonsCount = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grdCartoons = New Janus.Windows.GridEX.GridEX()
        Me.btnInProcess = New System.Windows.Forms.Button()
        Me.grdDispatchReceipt = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.SessionControl = New Zenbevel.uiCtrlSessions()
        Me.grpReceive = New System.Windows.Forms.GroupBox()
        Me.dtpReceiveDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpReceiveDate1 = New System.Windows.Forms.DateTimePicker()
        Me.lblRecStatusShow = New System.Windows.Forms.TextBox()
        Me.lblReceivedBy = New System.Windows.Forms.TextBox()
        Me.lblRecStatus = New System.Windows.Forms.Label()
        Me.btnReceivedCopy = New System.Windows.Forms.Button()
        Me.lblScanProduct = New System.Windows.Forms.Label()
        Me.txtReceiveProducts = New Zenbevel.uiCtrlProductCode()
        Me.lblReceiveBy = New System.Windows.Forms.Label()
        Me.lbldtpReecDate = New System.Windows.Forms.Label()
        Me.grpDispatch = New System.Windows.Forms.GroupBox()
        Me.dtpDispatchDateShow = New System.Windows.Forms.DateTimePicker()
        Me.dtpDispatchDateShow1 = New System.Windows.Forms.DateTimePicker()
        Me.lblDispatchStatus = New System.Windows.Forms.TextBox()
        Me.lblDispatchDeliveryMode = New System.Windows.Forms.TextBox()
        Me.lblDispatchPerson = New System.Windows.Forms.TextBox()
        Me.lblCarton = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblRefNo = New System.Windows.Forms.Label()
        Me.txtDispatchRefNo = New System.Windows.Forms.TextBox()
        Me.lblScanProducts = New System.Windows.Forms.Label()
        Me.txtDispatchedProducts = New Zenbevel.uiCtrlProductCode()
        Me.btnDispatchCopy = New System.Windows.Forms.Button()
        Me.lblDispatchBy = New System.Windows.Forms.Label()
        Me.dtpDispatchDate = New System.Windows.Forms.Label()
        Me.TabPgSTRAdjustment = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.btnShiftQuantity = New System.Windows.Forms.Button()
        Me.btnSetShop = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UiCtrlGridBar5 = New Zenbevel.uiCtrlGridBar()
        Me.grdNewSTR = New Janus.Windows.GridEX.GridEX()
        Me.lstReceivingShops = New System.Windows.Forms.ListBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.grdSTRAdjustment = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar4 = New Zenbevel.uiCtrlGridBar()
        Me.TbPagAdjustmentViewer = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.grdAdjustmentViewer = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar()
        Me.grpDates = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.uiReceiveDateToUpdate = New System.Windows.Forms.DateTimePicker()
        Me.uiDispatchDateToUpdate = New System.Windows.Forms.DateTimePicker()
        Me.uibtnDatesUpdates = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox2.SuspendLayout()
        Me.grprptCriteria.SuspendLayout()
        Me.frmReportRetailCostFrame.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabSTRProcess.SuspendLayout()
        Me.TabPgSTRViewer.SuspendLayout()
        Me.grdResult.SuspendLayout()
        Me.grpShowValues.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpFilterGrid.SuspendLayout()
        Me.grpFilterDateRange.SuspendLayout()
        Me.grpMasterNo.SuspendLayout()
        Me.grpActivityType.SuspendLayout()
        Me.TabPgSTRReceiver.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpCartoonsDetail.SuspendLayout()
        CType(Me.grdCartoons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDispatchReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.grpReceive.SuspendLayout()
        Me.grpDispatch.SuspendLayout()
        Me.TabPgSTRAdjustment.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.grdNewSTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSTRAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbPagAdjustmentViewer.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdAdjustmentViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDates.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSTRStatusShow)
        Me.GroupBox2.Controls.Add(Me.dtpIssueDate)
        Me.GroupBox2.Controls.Add(Me.lblIssBy)
        Me.GroupBox2.Controls.Add(Me.lblDeliveryModeInput)
        Me.GroupBox2.Controls.Add(Me.lblReceiveShop)
        Me.GroupBox2.Controls.Add(Me.lblSTRNumber)
        Me.GroupBox2.Controls.Add(Me.lblDipatchShop)
        Me.GroupBox2.Controls.Add(Me.lblMasterSTRNo)
        Me.GroupBox2.Controls.Add(Me.btnUpdateDates)
        Me.GroupBox2.Controls.Add(Me.btnComments)
        Me.GroupBox2.Controls.Add(Me.grprptCriteria)
        Me.GroupBox2.Controls.Add(Me.txtComments)
        Me.GroupBox2.Controls.Add(Me.lblComments)
        Me.GroupBox2.Controls.Add(Me.lblIssueDate)
        Me.GroupBox2.Controls.Add(Me.lblIssuedBy)
        Me.GroupBox2.Controls.Add(Me.lblDeliveryMode)
        Me.GroupBox2.Controls.Add(Me.lblSTRStatus)
        Me.GroupBox2.Controls.Add(Me.lblSTRNo)
        Me.GroupBox2.Controls.Add(Me.lblDispatchShop)
        Me.GroupBox2.Controls.Add(Me.lblSTRMasterNunber)
        Me.GroupBox2.Controls.Add(Me.lblReceive)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(5, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1008, 115)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'lblSTRStatusShow
        '
        Me.lblSTRStatusShow.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblSTRStatusShow.Location = New System.Drawing.Point(371, 11)
        Me.lblSTRStatusShow.MaxLength = 250
        Me.lblSTRStatusShow.Name = "lblSTRStatusShow"
        Me.lblSTRStatusShow.ReadOnly = True
        Me.lblSTRStatusShow.Size = New System.Drawing.Size(97, 21)
        Me.lblSTRStatusShow.TabIndex = 78
        Me.lblSTRStatusShow.Tag = ""
        '
        'dtpIssueDate
        '
        Me.dtpIssueDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.dtpIssueDate.Location = New System.Drawing.Point(620, 36)
        Me.dtpIssueDate.MaxLength = 250
        Me.dtpIssueDate.Name = "dtpIssueDate"
        Me.dtpIssueDate.ReadOnly = True
        Me.dtpIssueDate.Size = New System.Drawing.Size(78, 21)
        Me.dtpIssueDate.TabIndex = 77
        Me.dtpIssueDate.Tag = ""
        '
        'lblIssBy
        '
        Me.lblIssBy.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblIssBy.Location = New System.Drawing.Point(544, 11)
        Me.lblIssBy.MaxLength = 250
        Me.lblIssBy.Name = "lblIssBy"
        Me.lblIssBy.ReadOnly = True
        Me.lblIssBy.Size = New System.Drawing.Size(154, 21)
        Me.lblIssBy.TabIndex = 76
        Me.lblIssBy.Tag = ""
        '
        'lblDeliveryModeInput
        '
        Me.lblDeliveryModeInput.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblDeliveryModeInput.Location = New System.Drawing.Point(436, 61)
        Me.lblDeliveryModeInput.MaxLength = 250
        Me.lblDeliveryModeInput.Name = "lblDeliveryModeInput"
        Me.lblDeliveryModeInput.ReadOnly = True
        Me.lblDeliveryModeInput.Size = New System.Drawing.Size(76, 21)
        Me.lblDeliveryModeInput.TabIndex = 75
        Me.lblDeliveryModeInput.Tag = ""
        '
        'lblReceiveShop
        '
        Me.lblReceiveShop.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblReceiveShop.Location = New System.Drawing.Point(371, 36)
        Me.lblReceiveShop.MaxLength = 250
        Me.lblReceiveShop.Name = "lblReceiveShop"
        Me.lblReceiveShop.ReadOnly = True
        Me.lblReceiveShop.Size = New System.Drawing.Size(156, 21)
        Me.lblReceiveShop.TabIndex = 74
        Me.lblReceiveShop.Tag = ""
        '
        'lblSTRNumber
        '
        Me.lblSTRNumber.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblSTRNumber.Location = New System.Drawing.Point(223, 11)
        Me.lblSTRNumber.MaxLength = 250
        Me.lblSTRNumber.Name = "lblSTRNumber"
        Me.lblSTRNumber.ReadOnly = True
        Me.lblSTRNumber.Size = New System.Drawing.Size(53, 21)
        Me.lblSTRNumber.TabIndex = 73
        Me.lblSTRNumber.Tag = ""
        '
        'lblDipatchShop
        '
        Me.lblDipatchShop.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblDipatchShop.Location = New System.Drawing.Point(98, 36)
        Me.lblDipatchShop.MaxLength = 250
        Me.lblDipatchShop.Name = "lblDipatchShop"
        Me.lblDipatchShop.ReadOnly = True
        Me.lblDipatchShop.Size = New System.Drawing.Size(178, 21)
        Me.lblDipatchShop.TabIndex = 72
        Me.lblDipatchShop.Tag = ""
        '
        'lblMasterSTRNo
        '
        Me.lblMasterSTRNo.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblMasterSTRNo.Location = New System.Drawing.Point(98, 11)
        Me.lblMasterSTRNo.MaxLength = 250
        Me.lblMasterSTRNo.Name = "lblMasterSTRNo"
        Me.lblMasterSTRNo.ReadOnly = True
        Me.lblMasterSTRNo.Size = New System.Drawing.Size(65, 21)
        Me.lblMasterSTRNo.TabIndex = 0
        Me.lblMasterSTRNo.Tag = ""
        '
        'btnUpdateDates
        '
        Me.btnUpdateDates.Location = New System.Drawing.Point(605, 61)
        Me.btnUpdateDates.Name = "btnUpdateDates"
        Me.btnUpdateDates.Size = New System.Drawing.Size(93, 23)
        Me.btnUpdateDates.TabIndex = 69
        Me.btnUpdateDates.Tag = "HideText"
        Me.btnUpdateDates.Text = "Update Dates"
        Me.btnUpdateDates.UseVisualStyleBackColor = True
        '
        'btnComments
        '
        Me.btnComments.Location = New System.Drawing.Point(518, 61)
        Me.btnComments.Name = "btnComments"
        Me.btnComments.Size = New System.Drawing.Size(84, 23)
        Me.btnComments.TabIndex = 68
        Me.btnComments.Tag = "HideText"
        Me.btnComments.Text = "Comments"
        Me.btnComments.UseVisualStyleBackColor = True
        '
        'grprptCriteria
        '
        Me.grprptCriteria.Controls.Add(Me.chk_3inch)
        Me.grprptCriteria.Controls.Add(Me.btnSTRPrintSKU)
        Me.grprptCriteria.Controls.Add(Me.btnPrintSTR)
        Me.grprptCriteria.Controls.Add(Me.frmReportRetailCostFrame)
        Me.grprptCriteria.Controls.Add(Me.optBoth)
        Me.grprptCriteria.Controls.Add(Me.btnSTRPrintPrice)
        Me.grprptCriteria.Controls.Add(Me.optProductName)
        Me.grprptCriteria.Controls.Add(Me.optProductCode)
        Me.grprptCriteria.Controls.Add(Me.btnSTRPrintSS)
        Me.grprptCriteria.Location = New System.Drawing.Point(704, 8)
        Me.grprptCriteria.Name = "grprptCriteria"
        Me.grprptCriteria.Size = New System.Drawing.Size(300, 101)
        Me.grprptCriteria.TabIndex = 32
        Me.grprptCriteria.TabStop = False
        Me.grprptCriteria.Text = "Report Criteria"
        '
        'chk_3inch
        '
        Me.chk_3inch.AutoSize = True
        Me.chk_3inch.Location = New System.Drawing.Point(11, 40)
        Me.chk_3inch.Name = "chk_3inch"
        Me.chk_3inch.Size = New System.Drawing.Size(134, 17)
        Me.chk_3inch.TabIndex = 59
        Me.chk_3inch.Text = "Print 3 Inch Report"
        Me.chk_3inch.UseVisualStyleBackColor = True
        '
        'btnSTRPrintSKU
        '
        Me.btnSTRPrintSKU.Image = My.Resources.Resources.Print_Coupans
        Me.btnSTRPrintSKU.Location = New System.Drawing.Point(142, 61)
        Me.btnSTRPrintSKU.Name = "btnSTRPrintSKU"
        Me.btnSTRPrintSKU.Size = New System.Drawing.Size(38, 34)
        Me.btnSTRPrintSKU.TabIndex = 58
        Me.btnSTRPrintSKU.Tag = "HideText"
        Me.btnSTRPrintSKU.UseVisualStyleBackColor = True
        '
        'btnPrintSTR
        '
        Me.btnPrintSTR.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnPrintSTR.Image = CType(resources.GetObject("btnPrintSTR.Image"), System.Drawing.Image)
        Me.btnPrintSTR.Location = New System.Drawing.Point(181, 61)
        Me.btnPrintSTR.Name = "btnPrintSTR"
        Me.btnPrintSTR.Size = New System.Drawing.Size(38, 34)
        Me.btnPrintSTR.TabIndex = 57
        Me.btnPrintSTR.Tag = "HideText"
        Me.btnPrintSTR.Text = " "
        Me.btnPrintSTR.UseVisualStyleBackColor = True
        '
        'frmReportRetailCostFrame
        '
        Me.frmReportRetailCostFrame.Controls.Add(Me.optRetailShow)
        Me.frmReportRetailCostFrame.Controls.Add(Me.optCostShow)
        Me.frmReportRetailCostFrame.Location = New System.Drawing.Point(8, 63)
        Me.frmReportRetailCostFrame.Name = "frmReportRetailCostFrame"
        Me.frmReportRetailCostFrame.Size = New System.Drawing.Size(132, 32)
        Me.frmReportRetailCostFrame.TabIndex = 56
        Me.frmReportRetailCostFrame.TabStop = False
        '
        'optRetailShow
        '
        Me.optRetailShow.AutoSize = True
        Me.optRetailShow.Checked = True
        Me.optRetailShow.Location = New System.Drawing.Point(8, 11)
        Me.optRetailShow.Name = "optRetailShow"
        Me.optRetailShow.Size = New System.Drawing.Size(57, 17)
        Me.optRetailShow.TabIndex = 30
        Me.optRetailShow.TabStop = True
        Me.optRetailShow.Text = "Retail"
        Me.optRetailShow.UseVisualStyleBackColor = True
        '
        'optCostShow
        '
        Me.optCostShow.AutoSize = True
        Me.optCostShow.Location = New System.Drawing.Point(77, 11)
        Me.optCostShow.Name = "optCostShow"
        Me.optCostShow.Size = New System.Drawing.Size(51, 17)
        Me.optCostShow.TabIndex = 31
        Me.optCostShow.Text = "Cost"
        Me.optCostShow.UseVisualStyleBackColor = True
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Location = New System.Drawing.Point(215, 14)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(51, 17)
        Me.optBoth.TabIndex = 32
        Me.optBoth.Text = "Both"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'btnSTRPrintPrice
        '
        Me.btnSTRPrintPrice.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSTRPrintPrice.Image = CType(resources.GetObject("btnSTRPrintPrice.Image"), System.Drawing.Image)
        Me.btnSTRPrintPrice.Location = New System.Drawing.Point(259, 60)
        Me.btnSTRPrintPrice.Name = "btnSTRPrintPrice"
        Me.btnSTRPrintPrice.Size = New System.Drawing.Size(38, 34)
        Me.btnSTRPrintPrice.TabIndex = 35
        Me.btnSTRPrintPrice.Tag = "Print Single STR Details with price"
        Me.btnSTRPrintPrice.Text = " "
        Me.btnSTRPrintPrice.UseVisualStyleBackColor = True
        '
        'optProductName
        '
        Me.optProductName.AutoSize = True
        Me.optProductName.Checked = True
        Me.optProductName.Location = New System.Drawing.Point(8, 14)
        Me.optProductName.Name = "optProductName"
        Me.optProductName.Size = New System.Drawing.Size(92, 17)
        Me.optProductName.TabIndex = 31
        Me.optProductName.TabStop = True
        Me.optProductName.Text = "Prod. Name"
        Me.optProductName.UseVisualStyleBackColor = True
        '
        'optProductCode
        '
        Me.optProductCode.AutoSize = True
        Me.optProductCode.Location = New System.Drawing.Point(113, 14)
        Me.optProductCode.Name = "optProductCode"
        Me.optProductCode.Size = New System.Drawing.Size(89, 17)
        Me.optProductCode.TabIndex = 30
        Me.optProductCode.Text = "Prod. Code"
        Me.optProductCode.UseVisualStyleBackColor = True
        '
        'btnSTRPrintSS
        '
        Me.btnSTRPrintSS.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSTRPrintSS.Image = CType(resources.GetObject("btnSTRPrintSS.Image"), System.Drawing.Image)
        Me.btnSTRPrintSS.Location = New System.Drawing.Point(220, 60)
        Me.btnSTRPrintSS.Name = "btnSTRPrintSS"
        Me.btnSTRPrintSS.Size = New System.Drawing.Size(38, 34)
        Me.btnSTRPrintSS.TabIndex = 34
        Me.btnSTRPrintSS.Tag = "HideText"
        Me.btnSTRPrintSS.Text = " "
        Me.btnSTRPrintSS.UseVisualStyleBackColor = True
        '
        'txtComments
        '
        Me.txtComments.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtComments.Location = New System.Drawing.Point(98, 61)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ReadOnly = True
        Me.txtComments.Size = New System.Drawing.Size(237, 21)
        Me.txtComments.TabIndex = 55
        Me.txtComments.Tag = ""
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(6, 61)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(69, 13)
        Me.lblComments.TabIndex = 56
        Me.lblComments.Text = "Comments"
        '
        'lblIssueDate
        '
        Me.lblIssueDate.AutoSize = True
        Me.lblIssueDate.Location = New System.Drawing.Point(532, 36)
        Me.lblIssueDate.Name = "lblIssueDate"
        Me.lblIssueDate.Size = New System.Drawing.Size(76, 13)
        Me.lblIssueDate.TabIndex = 61
        Me.lblIssueDate.Text = "Issued Date"
        '
        'lblIssuedBy
        '
        Me.lblIssuedBy.AutoSize = True
        Me.lblIssuedBy.Location = New System.Drawing.Point(474, 11)
        Me.lblIssuedBy.Name = "lblIssuedBy"
        Me.lblIssuedBy.Size = New System.Drawing.Size(64, 13)
        Me.lblIssuedBy.TabIndex = 59
        Me.lblIssuedBy.Text = "Issued By"
        '
        'lblDeliveryMode
        '
        Me.lblDeliveryMode.AutoSize = True
        Me.lblDeliveryMode.Location = New System.Drawing.Point(341, 61)
        Me.lblDeliveryMode.Name = "lblDeliveryMode"
        Me.lblDeliveryMode.Size = New System.Drawing.Size(89, 13)
        Me.lblDeliveryMode.TabIndex = 47
        Me.lblDeliveryMode.Text = "Delivery Mode"
        '
        'lblSTRStatus
        '
        Me.lblSTRStatus.AutoSize = True
        Me.lblSTRStatus.Location = New System.Drawing.Point(295, 11)
        Me.lblSTRStatus.Name = "lblSTRStatus"
        Me.lblSTRStatus.Size = New System.Drawing.Size(70, 13)
        Me.lblSTRStatus.TabIndex = 45
        Me.lblSTRStatus.Text = "STR Status"
        '
        'lblSTRNo
        '
        Me.lblSTRNo.AutoSize = True
        Me.lblSTRNo.Location = New System.Drawing.Point(174, 11)
        Me.lblSTRNo.Name = "lblSTRNo"
        Me.lblSTRNo.Size = New System.Drawing.Size(43, 13)
        Me.lblSTRNo.TabIndex = 43
        Me.lblSTRNo.Text = "STR #"
        '
        'lblDispatchShop
        '
        Me.lblDispatchShop.AutoSize = True
        Me.lblDispatchShop.Location = New System.Drawing.Point(5, 36)
        Me.lblDispatchShop.Name = "lblDispatchShop"
        Me.lblDispatchShop.Size = New System.Drawing.Size(89, 13)
        Me.lblDispatchShop.TabIndex = 12
        Me.lblDispatchShop.Text = "Dispatch Shop"
        '
        'lblSTRMasterNunber
        '
        Me.lblSTRMasterNunber.AutoSize = True
        Me.lblSTRMasterNunber.Location = New System.Drawing.Point(5, 11)
        Me.lblSTRMasterNunber.Name = "lblSTRMasterNunber"
        Me.lblSTRMasterNunber.Size = New System.Drawing.Size(85, 13)
        Me.lblSTRMasterNunber.TabIndex = 41
        Me.lblSTRMasterNunber.Text = "STR Master #"
        '
        'lblReceive
        '
        Me.lblReceive.AutoSize = True
        Me.lblReceive.Location = New System.Drawing.Point(280, 36)
        Me.lblReceive.Name = "lblReceive"
        Me.lblReceive.Size = New System.Drawing.Size(85, 13)
        Me.lblReceive.TabIndex = 38
        Me.lblReceive.Text = "Receive Shop"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSTRDiscount)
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
        Me.Panel1.TabIndex = 3
        '
        'btnSTRDiscount
        '
        Me.btnSTRDiscount.Image = My.Resources.Resources.Print_Coupans
        Me.btnSTRDiscount.Location = New System.Drawing.Point(911, 0)
        Me.btnSTRDiscount.Name = "btnSTRDiscount"
        Me.btnSTRDiscount.Size = New System.Drawing.Size(48, 48)
        Me.btnSTRDiscount.TabIndex = 9
        Me.btnSTRDiscount.Tag = "HideText"
        Me.btnSTRDiscount.Text = " "
        Me.btnSTRDiscount.UseVisualStyleBackColor = True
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
        Me.btnFirst.TabIndex = 8
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 3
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
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 6
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 5
        Me.btnLast.TabStop = False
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
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabSTRProcess)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Location = New System.Drawing.Point(2, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1020, 550)
        Me.Panel2.TabIndex = 18
        '
        'TabSTRProcess
        '
        Me.TabSTRProcess.Controls.Add(Me.TabPgSTRViewer)
        Me.TabSTRProcess.Controls.Add(Me.TabPgSTRReceiver)
        Me.TabSTRProcess.Controls.Add(Me.TabPgSTRAdjustment)
        Me.TabSTRProcess.Controls.Add(Me.TbPagAdjustmentViewer)
        Me.TabSTRProcess.Location = New System.Drawing.Point(5, 119)
        Me.TabSTRProcess.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSTRProcess.Name = "TabSTRProcess"
        Me.TabSTRProcess.Padding = New System.Drawing.Point(0, 0)
        Me.TabSTRProcess.SelectedIndex = 0
        Me.TabSTRProcess.Size = New System.Drawing.Size(1017, 430)
        Me.TabSTRProcess.TabIndex = 18
        '
        'TabPgSTRViewer
        '
        Me.TabPgSTRViewer.Controls.Add(Me.grdResult)
        Me.TabPgSTRViewer.Controls.Add(Me.GroupBox1)
        Me.TabPgSTRViewer.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSTRViewer.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSTRViewer.Name = "TabPgSTRViewer"
        Me.TabPgSTRViewer.Size = New System.Drawing.Size(1009, 404)
        Me.TabPgSTRViewer.TabIndex = 0
        Me.TabPgSTRViewer.Text = "STR Viewer"
        Me.TabPgSTRViewer.UseVisualStyleBackColor = True
        '
        'grdResult
        '
        Me.grdResult.Controls.Add(Me.Label2)
        Me.grdResult.Controls.Add(Me.lstSTRChain)
        Me.grdResult.Controls.Add(Me.grpShowValues)
        Me.grdResult.Controls.Add(Me.grdAllRecords)
        Me.grdResult.Controls.Add(Me.UiCtrlGridBar1)
        Me.grdResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grdResult.Location = New System.Drawing.Point(5, 110)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.Size = New System.Drawing.Size(1001, 317)
        Me.grdResult.TabIndex = 1
        Me.grdResult.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(935, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 30)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "STR Chain"
        '
        'lstSTRChain
        '
        Me.lstSTRChain.Location = New System.Drawing.Point(934, 92)
        Me.lstSTRChain.Name = "lstSTRChain"
        Me.lstSTRChain.Size = New System.Drawing.Size(65, 215)
        Me.lstSTRChain.TabIndex = 51
        Me.lstSTRChain.UseCompatibleStateImageBehavior = False
        '
        'grpShowValues
        '
        Me.grpShowValues.Controls.Add(Me.optBothRC)
        Me.grpShowValues.Controls.Add(Me.optRetail)
        Me.grpShowValues.Controls.Add(Me.optCost)
        Me.grpShowValues.Location = New System.Drawing.Point(804, 8)
        Me.grpShowValues.Name = "grpShowValues"
        Me.grpShowValues.Size = New System.Drawing.Size(193, 32)
        Me.grpShowValues.TabIndex = 55
        Me.grpShowValues.TabStop = False
        '
        'optBothRC
        '
        Me.optBothRC.AutoSize = True
        Me.optBothRC.Location = New System.Drawing.Point(140, 11)
        Me.optBothRC.Name = "optBothRC"
        Me.optBothRC.Size = New System.Drawing.Size(47, 17)
        Me.optBothRC.TabIndex = 32
        Me.optBothRC.TabStop = True
        Me.optBothRC.Text = "Both"
        Me.optBothRC.UseVisualStyleBackColor = True
        '
        'optRetail
        '
        Me.optRetail.AutoSize = True
        Me.optRetail.Location = New System.Drawing.Point(8, 11)
        Me.optRetail.Name = "optRetail"
        Me.optRetail.Size = New System.Drawing.Size(52, 17)
        Me.optRetail.TabIndex = 30
        Me.optRetail.TabStop = True
        Me.optRetail.Text = "Retail"
        Me.optRetail.UseVisualStyleBackColor = True
        '
        'optCost
        '
        Me.optCost.AutoSize = True
        Me.optCost.Location = New System.Drawing.Point(77, 11)
        Me.optCost.Name = "optCost"
        Me.optCost.Size = New System.Drawing.Size(46, 17)
        Me.optCost.TabIndex = 31
        Me.optCost.TabStop = True
        Me.optCost.Text = "Cost"
        Me.optCost.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(7, 43)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(922, 251)
        Me.grdAllRecords.TabIndex = 7
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(9, 13)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(792, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnCancelSTR)
        Me.GroupBox1.Controls.Add(Me.btnShowAdjsutment)
        Me.GroupBox1.Controls.Add(Me.grpFilterGrid)
        Me.GroupBox1.Controls.Add(Me.grpActivityType)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1001, 107)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnCancelSTR
        '
        Me.btnCancelSTR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelSTR.Location = New System.Drawing.Point(824, 75)
        Me.btnCancelSTR.Name = "btnCancelSTR"
        Me.btnCancelSTR.Size = New System.Drawing.Size(168, 26)
        Me.btnCancelSTR.TabIndex = 51
        Me.btnCancelSTR.Tag = "HideText"
        Me.btnCancelSTR.Text = "Cancel STR"
        Me.btnCancelSTR.UseVisualStyleBackColor = True
        '
        'btnShowAdjsutment
        '
        Me.btnShowAdjsutment.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAdjsutment.Location = New System.Drawing.Point(824, 48)
        Me.btnShowAdjsutment.Name = "btnShowAdjsutment"
        Me.btnShowAdjsutment.Size = New System.Drawing.Size(168, 26)
        Me.btnShowAdjsutment.TabIndex = 32
        Me.btnShowAdjsutment.Tag = "HideText"
        Me.btnShowAdjsutment.Text = "Show Adjustment"
        Me.btnShowAdjsutment.UseVisualStyleBackColor = True
        '
        'grpFilterGrid
        '
        Me.grpFilterGrid.Controls.Add(Me.grpFilterDateRange)
        Me.grpFilterGrid.Controls.Add(Me.ddlDispatchShopFilter)
        Me.grpFilterGrid.Controls.Add(Me.lblDispatchShopFilter)
        Me.grpFilterGrid.Controls.Add(Me.ddlReceiveShopFilter)
        Me.grpFilterGrid.Controls.Add(Me.lblReceiveShopFilter)
        Me.grpFilterGrid.Controls.Add(Me.grpMasterNo)
        Me.grpFilterGrid.Controls.Add(Me.btnSearch)
        Me.grpFilterGrid.Controls.Add(Me.ddlSTRStatusFilter)
        Me.grpFilterGrid.Controls.Add(Me.lblSTRStatusFilter)
        Me.grpFilterGrid.Location = New System.Drawing.Point(3, 7)
        Me.grpFilterGrid.Name = "grpFilterGrid"
        Me.grpFilterGrid.Size = New System.Drawing.Size(813, 94)
        Me.grpFilterGrid.TabIndex = 31
        Me.grpFilterGrid.TabStop = False
        Me.grpFilterGrid.Text = "Filter Grid"
        '
        'grpFilterDateRange
        '
        Me.grpFilterDateRange.Controls.Add(Me.chkIsDateRangeForFilter)
        Me.grpFilterDateRange.Controls.Add(Me.optReceive)
        Me.grpFilterDateRange.Controls.Add(Me.dtpEndDate)
        Me.grpFilterDateRange.Controls.Add(Me.lblDate)
        Me.grpFilterDateRange.Controls.Add(Me.optIssue)
        Me.grpFilterDateRange.Controls.Add(Me.lblDateSeperation)
        Me.grpFilterDateRange.Controls.Add(Me.dtpStartDate)
        Me.grpFilterDateRange.Controls.Add(Me.optDispatch)
        Me.grpFilterDateRange.Location = New System.Drawing.Point(304, 49)
        Me.grpFilterDateRange.Name = "grpFilterDateRange"
        Me.grpFilterDateRange.Size = New System.Drawing.Size(503, 34)
        Me.grpFilterDateRange.TabIndex = 55
        Me.grpFilterDateRange.TabStop = False
        '
        'chkIsDateRangeForFilter
        '
        Me.chkIsDateRangeForFilter.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIsDateRangeForFilter.Location = New System.Drawing.Point(2, 1)
        Me.chkIsDateRangeForFilter.Name = "chkIsDateRangeForFilter"
        Me.chkIsDateRangeForFilter.Size = New System.Drawing.Size(18, 13)
        Me.chkIsDateRangeForFilter.TabIndex = 57
        Me.chkIsDateRangeForFilter.UseVisualStyleBackColor = True
        '
        'optReceive
        '
        Me.optReceive.AutoSize = True
        Me.optReceive.Location = New System.Drawing.Point(318, 12)
        Me.optReceive.Name = "optReceive"
        Me.optReceive.Size = New System.Drawing.Size(65, 17)
        Me.optReceive.TabIndex = 32
        Me.optReceive.TabStop = True
        Me.optReceive.Text = "Receive"
        Me.optReceive.UseVisualStyleBackColor = True
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Checked = False
        Me.dtpEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndDate.Location = New System.Drawing.Point(163, 12)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(85, 20)
        Me.dtpEndDate.TabIndex = 35
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(21, 12)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 32
        Me.lblDate.Text = "Date"
        '
        'optIssue
        '
        Me.optIssue.AutoSize = True
        Me.optIssue.Location = New System.Drawing.Point(260, 12)
        Me.optIssue.Name = "optIssue"
        Me.optIssue.Size = New System.Drawing.Size(50, 17)
        Me.optIssue.TabIndex = 30
        Me.optIssue.TabStop = True
        Me.optIssue.Text = "Issue"
        Me.optIssue.UseVisualStyleBackColor = True
        '
        'lblDateSeperation
        '
        Me.lblDateSeperation.Location = New System.Drawing.Point(149, 12)
        Me.lblDateSeperation.Name = "lblDateSeperation"
        Me.lblDateSeperation.Size = New System.Drawing.Size(16, 16)
        Me.lblDateSeperation.TabIndex = 34
        Me.lblDateSeperation.Text = "_"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Checked = False
        Me.dtpStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(57, 12)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(86, 20)
        Me.dtpStartDate.TabIndex = 33
        '
        'optDispatch
        '
        Me.optDispatch.AutoSize = True
        Me.optDispatch.Location = New System.Drawing.Point(391, 12)
        Me.optDispatch.Name = "optDispatch"
        Me.optDispatch.Size = New System.Drawing.Size(67, 17)
        Me.optDispatch.TabIndex = 31
        Me.optDispatch.TabStop = True
        Me.optDispatch.Text = "Dispatch"
        Me.optDispatch.UseVisualStyleBackColor = True
        '
        'ddlDispatchShopFilter
        '
        Me.ddlDispatchShopFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDispatchShopFilter.FormattingEnabled = True
        Me.ddlDispatchShopFilter.Location = New System.Drawing.Point(87, 19)
        Me.ddlDispatchShopFilter.Name = "ddlDispatchShopFilter"
        Me.ddlDispatchShopFilter.Size = New System.Drawing.Size(124, 21)
        Me.ddlDispatchShopFilter.TabIndex = 52
        Me.ddlDispatchShopFilter.Tag = "IsRequired"
        '
        'lblDispatchShopFilter
        '
        Me.lblDispatchShopFilter.Location = New System.Drawing.Point(7, 19)
        Me.lblDispatchShopFilter.Name = "lblDispatchShopFilter"
        Me.lblDispatchShopFilter.Size = New System.Drawing.Size(79, 16)
        Me.lblDispatchShopFilter.TabIndex = 51
        Me.lblDispatchShopFilter.Text = "Dispatch Shop"
        '
        'ddlReceiveShopFilter
        '
        Me.ddlReceiveShopFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlReceiveShopFilter.FormattingEnabled = True
        Me.ddlReceiveShopFilter.Location = New System.Drawing.Point(295, 19)
        Me.ddlReceiveShopFilter.Name = "ddlReceiveShopFilter"
        Me.ddlReceiveShopFilter.Size = New System.Drawing.Size(133, 21)
        Me.ddlReceiveShopFilter.TabIndex = 54
        Me.ddlReceiveShopFilter.Tag = "IsRequired"
        '
        'lblReceiveShopFilter
        '
        Me.lblReceiveShopFilter.Location = New System.Drawing.Point(218, 19)
        Me.lblReceiveShopFilter.Name = "lblReceiveShopFilter"
        Me.lblReceiveShopFilter.Size = New System.Drawing.Size(76, 16)
        Me.lblReceiveShopFilter.TabIndex = 53
        Me.lblReceiveShopFilter.Text = "Receive Shop"
        '
        'grpMasterNo
        '
        Me.grpMasterNo.Controls.Add(Me.lblSTRNoDash)
        Me.grpMasterNo.Controls.Add(Me.txtMasterSTRNoTo)
        Me.grpMasterNo.Controls.Add(Me.chkISSTRNo)
        Me.grpMasterNo.Controls.Add(Me.txtMasterSTRNoFrom)
        Me.grpMasterNo.Controls.Add(Me.lblMasterSTRNoFilter)
        Me.grpMasterNo.Location = New System.Drawing.Point(6, 49)
        Me.grpMasterNo.Name = "grpMasterNo"
        Me.grpMasterNo.Size = New System.Drawing.Size(294, 35)
        Me.grpMasterNo.TabIndex = 49
        Me.grpMasterNo.TabStop = False
        '
        'lblSTRNoDash
        '
        Me.lblSTRNoDash.Location = New System.Drawing.Point(216, 12)
        Me.lblSTRNoDash.Name = "lblSTRNoDash"
        Me.lblSTRNoDash.Size = New System.Drawing.Size(10, 15)
        Me.lblSTRNoDash.TabIndex = 45
        Me.lblSTRNoDash.Text = "_"
        '
        'txtMasterSTRNoTo
        '
        Me.txtMasterSTRNoTo.Location = New System.Drawing.Point(233, 11)
        Me.txtMasterSTRNoTo.MaxLength = 10
        Me.txtMasterSTRNoTo.Name = "txtMasterSTRNoTo"
        Me.txtMasterSTRNoTo.Size = New System.Drawing.Size(55, 20)
        Me.txtMasterSTRNoTo.TabIndex = 44
        Me.txtMasterSTRNoTo.Tag = ""
        '
        'chkISSTRNo
        '
        Me.chkISSTRNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkISSTRNo.Location = New System.Drawing.Point(1, -3)
        Me.chkISSTRNo.Name = "chkISSTRNo"
        Me.chkISSTRNo.Size = New System.Drawing.Size(18, 21)
        Me.chkISSTRNo.TabIndex = 19
        Me.chkISSTRNo.UseVisualStyleBackColor = True
        '
        'txtMasterSTRNoFrom
        '
        Me.txtMasterSTRNoFrom.Location = New System.Drawing.Point(157, 11)
        Me.txtMasterSTRNoFrom.MaxLength = 10
        Me.txtMasterSTRNoFrom.Name = "txtMasterSTRNoFrom"
        Me.txtMasterSTRNoFrom.Size = New System.Drawing.Size(58, 20)
        Me.txtMasterSTRNoFrom.TabIndex = 42
        Me.txtMasterSTRNoFrom.Tag = ""
        '
        'lblMasterSTRNoFilter
        '
        Me.lblMasterSTRNoFilter.Location = New System.Drawing.Point(40, 12)
        Me.lblMasterSTRNoFilter.Name = "lblMasterSTRNoFilter"
        Me.lblMasterSTRNoFilter.Size = New System.Drawing.Size(106, 16)
        Me.lblMasterSTRNoFilter.TabIndex = 43
        Me.lblMasterSTRNoFilter.Text = "Master STR-STR No"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(653, 19)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(146, 23)
        Me.btnSearch.TabIndex = 29
        Me.btnSearch.Tag = "HideText"
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'ddlSTRStatusFilter
        '
        Me.ddlSTRStatusFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSTRStatusFilter.FormattingEnabled = True
        Me.ddlSTRStatusFilter.Location = New System.Drawing.Point(509, 19)
        Me.ddlSTRStatusFilter.Name = "ddlSTRStatusFilter"
        Me.ddlSTRStatusFilter.Size = New System.Drawing.Size(127, 21)
        Me.ddlSTRStatusFilter.TabIndex = 48
        Me.ddlSTRStatusFilter.Tag = "IsRequired"
        '
        'lblSTRStatusFilter
        '
        Me.lblSTRStatusFilter.Location = New System.Drawing.Point(441, 19)
        Me.lblSTRStatusFilter.Name = "lblSTRStatusFilter"
        Me.lblSTRStatusFilter.Size = New System.Drawing.Size(66, 16)
        Me.lblSTRStatusFilter.TabIndex = 47
        Me.lblSTRStatusFilter.Text = "STR Status"
        '
        'grpActivityType
        '
        Me.grpActivityType.Controls.Add(Me.optDispatchFilter)
        Me.grpActivityType.Controls.Add(Me.OptReceiveFilter)
        Me.grpActivityType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpActivityType.Location = New System.Drawing.Point(821, 10)
        Me.grpActivityType.Name = "grpActivityType"
        Me.grpActivityType.Size = New System.Drawing.Size(171, 32)
        Me.grpActivityType.TabIndex = 50
        Me.grpActivityType.TabStop = False
        Me.grpActivityType.Text = "Action"
        '
        'optDispatchFilter
        '
        Me.optDispatchFilter.AutoSize = True
        Me.optDispatchFilter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDispatchFilter.Location = New System.Drawing.Point(9, 11)
        Me.optDispatchFilter.Name = "optDispatchFilter"
        Me.optDispatchFilter.Size = New System.Drawing.Size(74, 17)
        Me.optDispatchFilter.TabIndex = 31
        Me.optDispatchFilter.TabStop = True
        Me.optDispatchFilter.Text = "Dispatch"
        Me.optDispatchFilter.UseVisualStyleBackColor = True
        '
        'OptReceiveFilter
        '
        Me.OptReceiveFilter.AutoSize = True
        Me.OptReceiveFilter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptReceiveFilter.Location = New System.Drawing.Point(89, 11)
        Me.OptReceiveFilter.Name = "OptReceiveFilter"
        Me.OptReceiveFilter.Size = New System.Drawing.Size(70, 17)
        Me.OptReceiveFilter.TabIndex = 32
        Me.OptReceiveFilter.TabStop = True
        Me.OptReceiveFilter.Text = "Receive"
        Me.OptReceiveFilter.UseVisualStyleBackColor = True
        '
        'TabPgSTRReceiver
        '
        Me.TabPgSTRReceiver.Controls.Add(Me.GroupBox7)
        Me.TabPgSTRReceiver.Controls.Add(Me.GroupBox8)
        Me.TabPgSTRReceiver.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSTRReceiver.Name = "TabPgSTRReceiver"
        Me.TabPgSTRReceiver.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSTRReceiver.Size = New System.Drawing.Size(1009, 404)
        Me.TabPgSTRReceiver.TabIndex = 1
        Me.TabPgSTRReceiver.Text = "Dispatch/Receive"
        Me.TabPgSTRReceiver.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.grpCartoonsDetail)
        Me.GroupBox7.Controls.Add(Me.btnInProcess)
        Me.GroupBox7.Controls.Add(Me.grdDispatchReceipt)
        Me.GroupBox7.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(5, 103)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1005, 321)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        '
        'grpCartoonsDetail
        '
        Me.grpCartoonsDetail.Controls.Add(Me.btnCloseDialog)
        Me.grpCartoonsDetail.Controls.Add(Me.txtCartoonsQuantity)
        Me.grpCartoonsDetail.Controls.Add(Me.Label4)
        Me.grpCartoonsDetail.Controls.Add(Me.txtCartoonsCount)
        Me.grpCartoonsDetail.Controls.Add(Me.Label3)
        Me.grpCartoonsDetail.Controls.Add(Me.grdCartoons)
        Me.grpCartoonsDetail.Location = New System.Drawing.Point(160, 30)
        Me.grpCartoonsDetail.Name = "grpCartoonsDetail"
        Me.grpCartoonsDetail.Size = New System.Drawing.Size(531, 220)
        Me.grpCartoonsDetail.TabIndex = 51
        Me.grpCartoonsDetail.TabStop = False
        Me.grpCartoonsDetail.Visible = False
        '
        'btnCloseDialog
        '
        Me.btnCloseDialog.Location = New System.Drawing.Point(279, 14)
        Me.btnCloseDialog.Name = "btnCloseDialog"
        Me.btnCloseDialog.Size = New System.Drawing.Size(81, 23)
        Me.btnCloseDialog.TabIndex = 57
        Me.btnCloseDialog.Tag = "HideText"
        Me.btnCloseDialog.Text = "Ok"
        Me.btnCloseDialog.UseVisualStyleBackColor = True
        '
        'txtCartoonsQuantity
        '
        Me.txtCartoonsQuantity.Location = New System.Drawing.Point(190, 16)
        Me.txtCartoonsQuantity.MaxLength = 250
        Me.txtCartoonsQuantity.Name = "txtCartoonsQuantity"
        Me.txtCartoonsQuantity.Size = New System.Drawing.Size(75, 20)
        Me.txtCartoonsQuantity.TabIndex = 56
        Me.txtCartoonsQuantity.Tag = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(132, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Quantity"
        '
        'txtCartoonsCount
        '
        Me.txtCartoonsCount.Location = New System.Drawing.Point(54, 16)
        Me.txtCartoonsCount.MaxLength = 250
        Me.txtCartoonsCount.Name = "txtCartoonsCount"
        Me.txtCartoonsCount.Size = New System.Drawing.Size(75, 20)
        Me.txtCartoonsCount.TabIndex = 54
        Me.txtCartoonsCount.Tag = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Count"
        '
        'grdCartoons
        '
        Me.grdCartoons.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdCartoons.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdCartoons.EmptyRows = True
        Me.grdCartoons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCartoons.GroupByBoxVisible = False
        Me.grdCartoons.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdCartoons.Location = New System.Drawing.Point(9, 40)
        Me.grdCartoons.Name = "grdCartoons"
        Me.grdCartoons.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdCartoons.Size = New System.Drawing.Size(516, 174)
        Me.grdCartoons.TabIndex = 8
        Me.grdCartoons.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.grdCartoons.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnInProcess
        '
        Me.btnInProcess.Location = New System.Drawing.Point(850, 275)
        Me.btnInProcess.Name = "btnInProcess"
        Me.btnInProcess.Size = New System.Drawing.Size(149, 23)
        Me.btnInProcess.TabIndex = 34
        Me.btnInProcess.Tag = "HideText"
        Me.btnInProcess.Text = "In Process"
        Me.btnInProcess.UseVisualStyleBackColor = True
        '
        'grdDispatchReceipt
        '
        Me.grdDispatchReceipt.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdDispatchReceipt.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDispatchReceipt.EmptyRows = True
        Me.grdDispatchReceipt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDispatchReceipt.GroupByBoxVisible = False
        Me.grdDispatchReceipt.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDispatchReceipt.Location = New System.Drawing.Point(6, 39)
        Me.grdDispatchReceipt.Name = "grdDispatchReceipt"
        Me.grdDispatchReceipt.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDispatchReceipt.Size = New System.Drawing.Size(993, 230)
        Me.grdDispatchReceipt.TabIndex = 7
        Me.grdDispatchReceipt.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.grdDispatchReceipt.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdDispatchReceipt
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(999, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.GroupBox11)
        Me.GroupBox8.Controls.Add(Me.grpReceive)
        Me.GroupBox8.Controls.Add(Me.grpDispatch)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1004, 99)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.SessionControl)
        Me.GroupBox11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox11.Location = New System.Drawing.Point(819, 9)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(181, 85)
        Me.GroupBox11.TabIndex = 58
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "STR Session Managment"
        '
        'SessionControl
        '
        Me.SessionControl.Action = Nothing
        Me.SessionControl.DispatchProducts = Nothing
        Me.SessionControl.Location = New System.Drawing.Point(2, 29)
        Me.SessionControl.Name = "SessionControl"
        Me.SessionControl.PhysicalInvChecks = Nothing
        Me.SessionControl.Size = New System.Drawing.Size(171, 29)
        Me.SessionControl.STRAction = Nothing
        Me.SessionControl.SupplierInvoice = Nothing
        Me.SessionControl.TabIndex = 86
        Me.SessionControl.TblUpdates = Nothing
        Me.SessionControl.UseFor = "Process STR"
        '
        'grpReceive
        '
        Me.grpReceive.Controls.Add(Me.dtpReceiveDate)
        Me.grpReceive.Controls.Add(Me.dtpReceiveDate1)
        Me.grpReceive.Controls.Add(Me.lblRecStatusShow)
        Me.grpReceive.Controls.Add(Me.lblReceivedBy)
        Me.grpReceive.Controls.Add(Me.lblRecStatus)
        Me.grpReceive.Controls.Add(Me.btnReceivedCopy)
        Me.grpReceive.Controls.Add(Me.lblScanProduct)
        Me.grpReceive.Controls.Add(Me.txtReceiveProducts)
        Me.grpReceive.Controls.Add(Me.lblReceiveBy)
        Me.grpReceive.Controls.Add(Me.lbldtpReecDate)
        Me.grpReceive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpReceive.Location = New System.Drawing.Point(497, 9)
        Me.grpReceive.Name = "grpReceive"
        Me.grpReceive.Size = New System.Drawing.Size(316, 85)
        Me.grpReceive.TabIndex = 57
        Me.grpReceive.TabStop = False
        Me.grpReceive.Text = "Receive"
        '
        'dtpReceiveDate
        '
        Me.dtpReceiveDate.CustomFormat = "dd-MMM-yyyy"
        Me.dtpReceiveDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpReceiveDate.Location = New System.Drawing.Point(198, 62)
        Me.dtpReceiveDate.Name = "dtpReceiveDate"
        Me.dtpReceiveDate.Size = New System.Drawing.Size(110, 21)
        Me.dtpReceiveDate.TabIndex = 84
        '
        'dtpReceiveDate1
        '
        Me.dtpReceiveDate1.Checked = False
        Me.dtpReceiveDate1.CustomFormat = "dd-MMM-yyyy"
        Me.dtpReceiveDate1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpReceiveDate1.Location = New System.Drawing.Point(198, 62)
        Me.dtpReceiveDate1.Name = "dtpReceiveDate1"
        Me.dtpReceiveDate1.Size = New System.Drawing.Size(110, 21)
        Me.dtpReceiveDate1.TabIndex = 83
        '
        'lblRecStatusShow
        '
        Me.lblRecStatusShow.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblRecStatusShow.Location = New System.Drawing.Point(99, 63)
        Me.lblRecStatusShow.MaxLength = 250
        Me.lblRecStatusShow.Name = "lblRecStatusShow"
        Me.lblRecStatusShow.ReadOnly = True
        Me.lblRecStatusShow.Size = New System.Drawing.Size(57, 21)
        Me.lblRecStatusShow.TabIndex = 82
        Me.lblRecStatusShow.Tag = ""
        '
        'lblReceivedBy
        '
        Me.lblReceivedBy.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblReceivedBy.Location = New System.Drawing.Point(100, 39)
        Me.lblReceivedBy.MaxLength = 250
        Me.lblReceivedBy.Name = "lblReceivedBy"
        Me.lblReceivedBy.ReadOnly = True
        Me.lblReceivedBy.Size = New System.Drawing.Size(208, 21)
        Me.lblReceivedBy.TabIndex = 78
        Me.lblReceivedBy.Tag = ""
        '
        'lblRecStatus
        '
        Me.lblRecStatus.AutoSize = True
        Me.lblRecStatus.Location = New System.Drawing.Point(6, 64)
        Me.lblRecStatus.Name = "lblRecStatus"
        Me.lblRecStatus.Size = New System.Drawing.Size(43, 13)
        Me.lblRecStatus.TabIndex = 62
        Me.lblRecStatus.Text = "Status"
        '
        'btnReceivedCopy
        '
        Me.btnReceivedCopy.Image = CType(resources.GetObject("btnReceivedCopy.Image"), System.Drawing.Image)
        Me.btnReceivedCopy.Location = New System.Drawing.Point(266, 15)
        Me.btnReceivedCopy.Name = "btnReceivedCopy"
        Me.btnReceivedCopy.Size = New System.Drawing.Size(42, 24)
        Me.btnReceivedCopy.TabIndex = 57
        Me.btnReceivedCopy.Tag = "HideText"
        Me.btnReceivedCopy.UseVisualStyleBackColor = True
        '
        'lblScanProduct
        '
        Me.lblScanProduct.AutoSize = True
        Me.lblScanProduct.Location = New System.Drawing.Point(6, 15)
        Me.lblScanProduct.Name = "lblScanProduct"
        Me.lblScanProduct.Size = New System.Drawing.Size(88, 13)
        Me.lblScanProduct.TabIndex = 50
        Me.lblScanProduct.Text = "Scan Products"
        '
        'txtReceiveProducts
        '
        Me.txtReceiveProducts.AllowHold = False
        Me.txtReceiveProducts.AllowiWeightBarCodeScanning = False
        Me.txtReceiveProducts.ApplyLineItemFilter = False
        Me.txtReceiveProducts.ClearAfterSelection = True
        Me.txtReceiveProducts.CombinitionCode = ""
        Me.txtReceiveProducts.CombinitionID = 0
        Me.txtReceiveProducts.CombinitionName = ""
        Me.txtReceiveProducts.CostPrice = 0R
        Me.txtReceiveProducts.CustomerBarCodeEnabled = False
        Me.txtReceiveProducts.EditMask = Nothing
        Me.txtReceiveProducts.FilterByLineItemCombo = Nothing
        Me.txtReceiveProducts.IsNewRecord = False
        Me.txtReceiveProducts.KeepFocus = True
        Me.txtReceiveProducts.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtReceiveProducts.LastSelectedLineItem = Nothing
        Me.txtReceiveProducts.LineItemID = 0
        Me.txtReceiveProducts.LineItemName = ""
        Me.txtReceiveProducts.Location = New System.Drawing.Point(100, 15)
        Me.txtReceiveProducts.Name = "txtReceiveProducts"
        Me.txtReceiveProducts.NewMode = False
        Me.txtReceiveProducts.Price = 0R
        Me.txtReceiveProducts.ProductCode = ""
        Me.txtReceiveProducts.ProductCombinitionID = 0
        Me.txtReceiveProducts.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtReceiveProducts.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.txtReceiveProducts.ProductID = 0
        Me.txtReceiveProducts.ProductItemID = 0
        Me.txtReceiveProducts.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtReceiveProducts.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtReceiveProducts.SessionQty = 0R
        Me.txtReceiveProducts.Size = New System.Drawing.Size(164, 21)
        Me.txtReceiveProducts.SizeCode = ""
        Me.txtReceiveProducts.SizeID = 0
        Me.txtReceiveProducts.SizeName = ""
        Me.txtReceiveProducts.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtReceiveProducts.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtReceiveProducts.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtReceiveProducts.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtReceiveProducts.Stock = 0R
        Me.txtReceiveProducts.TabIndex = 35
        Me.txtReceiveProducts.Tag = "IsRequired"
        Me.txtReceiveProducts.UsingForSessions = False
        Me.txtReceiveProducts.VAT = 0R
        Me.txtReceiveProducts.VatType = ""
        Me.txtReceiveProducts.VatValue = 0R
        Me.txtReceiveProducts.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lblReceiveBy
        '
        Me.lblReceiveBy.Location = New System.Drawing.Point(6, 39)
        Me.lblReceiveBy.Name = "lblReceiveBy"
        Me.lblReceiveBy.Size = New System.Drawing.Size(78, 16)
        Me.lblReceiveBy.TabIndex = 47
        Me.lblReceiveBy.Text = "Receive By"
        '
        'lbldtpReecDate
        '
        Me.lbldtpReecDate.AutoSize = True
        Me.lbldtpReecDate.Location = New System.Drawing.Point(160, 64)
        Me.lbldtpReecDate.Name = "lbldtpReecDate"
        Me.lbldtpReecDate.Size = New System.Drawing.Size(34, 13)
        Me.lbldtpReecDate.TabIndex = 32
        Me.lbldtpReecDate.Text = "Date"
        '
        'grpDispatch
        '
        Me.grpDispatch.Controls.Add(Me.dtpDispatchDateShow)
        Me.grpDispatch.Controls.Add(Me.dtpDispatchDateShow1)
        Me.grpDispatch.Controls.Add(Me.lblDispatchStatus)
        Me.grpDispatch.Controls.Add(Me.lblDispatchDeliveryMode)
        Me.grpDispatch.Controls.Add(Me.lblDispatchPerson)
        Me.grpDispatch.Controls.Add(Me.lblCarton)
        Me.grpDispatch.Controls.Add(Me.lblStatus)
        Me.grpDispatch.Controls.Add(Me.lblRefNo)
        Me.grpDispatch.Controls.Add(Me.txtDispatchRefNo)
        Me.grpDispatch.Controls.Add(Me.lblScanProducts)
        Me.grpDispatch.Controls.Add(Me.txtDispatchedProducts)
        Me.grpDispatch.Controls.Add(Me.btnDispatchCopy)
        Me.grpDispatch.Controls.Add(Me.lblDispatchBy)
        Me.grpDispatch.Controls.Add(Me.dtpDispatchDate)
        Me.grpDispatch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDispatch.Location = New System.Drawing.Point(5, 8)
        Me.grpDispatch.Name = "grpDispatch"
        Me.grpDispatch.Size = New System.Drawing.Size(486, 86)
        Me.grpDispatch.TabIndex = 31
        Me.grpDispatch.TabStop = False
        Me.grpDispatch.Text = "Dispatch"
        '
        'dtpDispatchDateShow
        '
        Me.dtpDispatchDateShow.CustomFormat = "dd-MMM-yyyy"
        Me.dtpDispatchDateShow.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDispatchDateShow.Location = New System.Drawing.Point(360, 62)
        Me.dtpDispatchDateShow.Name = "dtpDispatchDateShow"
        Me.dtpDispatchDateShow.Size = New System.Drawing.Size(110, 21)
        Me.dtpDispatchDateShow.TabIndex = 81
        '
        'dtpDispatchDateShow1
        '
        Me.dtpDispatchDateShow1.Checked = False
        Me.dtpDispatchDateShow1.CustomFormat = "dd-MMM-yyyy"
        Me.dtpDispatchDateShow1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDispatchDateShow1.Location = New System.Drawing.Point(360, 62)
        Me.dtpDispatchDateShow1.Name = "dtpDispatchDateShow1"
        Me.dtpDispatchDateShow1.Size = New System.Drawing.Size(110, 21)
        Me.dtpDispatchDateShow1.TabIndex = 80
        '
        'lblDispatchStatus
        '
        Me.lblDispatchStatus.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblDispatchStatus.Location = New System.Drawing.Point(360, 39)
        Me.lblDispatchStatus.MaxLength = 250
        Me.lblDispatchStatus.Name = "lblDispatchStatus"
        Me.lblDispatchStatus.ReadOnly = True
        Me.lblDispatchStatus.Size = New System.Drawing.Size(110, 21)
        Me.lblDispatchStatus.TabIndex = 79
        Me.lblDispatchStatus.Tag = ""
        '
        'lblDispatchDeliveryMode
        '
        Me.lblDispatchDeliveryMode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblDispatchDeliveryMode.Location = New System.Drawing.Point(117, 63)
        Me.lblDispatchDeliveryMode.MaxLength = 250
        Me.lblDispatchDeliveryMode.Name = "lblDispatchDeliveryMode"
        Me.lblDispatchDeliveryMode.ReadOnly = True
        Me.lblDispatchDeliveryMode.Size = New System.Drawing.Size(181, 21)
        Me.lblDispatchDeliveryMode.TabIndex = 74
        Me.lblDispatchDeliveryMode.Tag = ""
        '
        'lblDispatchPerson
        '
        Me.lblDispatchPerson.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lblDispatchPerson.Location = New System.Drawing.Point(117, 39)
        Me.lblDispatchPerson.MaxLength = 250
        Me.lblDispatchPerson.Name = "lblDispatchPerson"
        Me.lblDispatchPerson.ReadOnly = True
        Me.lblDispatchPerson.Size = New System.Drawing.Size(181, 21)
        Me.lblDispatchPerson.TabIndex = 73
        Me.lblDispatchPerson.Tag = ""
        '
        'lblCarton
        '
        Me.lblCarton.AutoSize = True
        Me.lblCarton.Location = New System.Drawing.Point(6, 63)
        Me.lblCarton.Name = "lblCarton"
        Me.lblCarton.Size = New System.Drawing.Size(89, 13)
        Me.lblCarton.TabIndex = 63
        Me.lblCarton.Text = "Delivery Mode"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(307, 41)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(43, 13)
        Me.lblStatus.TabIndex = 60
        Me.lblStatus.Text = "Status"
        '
        'lblRefNo
        '
        Me.lblRefNo.AutoSize = True
        Me.lblRefNo.Location = New System.Drawing.Point(307, 15)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(39, 13)
        Me.lblRefNo.TabIndex = 54
        Me.lblRefNo.Text = "Ref #"
        '
        'txtDispatchRefNo
        '
        Me.txtDispatchRefNo.Location = New System.Drawing.Point(360, 15)
        Me.txtDispatchRefNo.MaxLength = 250
        Me.txtDispatchRefNo.Name = "txtDispatchRefNo"
        Me.txtDispatchRefNo.Size = New System.Drawing.Size(69, 21)
        Me.txtDispatchRefNo.TabIndex = 53
        Me.txtDispatchRefNo.Tag = ""
        '
        'lblScanProducts
        '
        Me.lblScanProducts.Location = New System.Drawing.Point(6, 15)
        Me.lblScanProducts.Name = "lblScanProducts"
        Me.lblScanProducts.Size = New System.Drawing.Size(89, 16)
        Me.lblScanProducts.TabIndex = 50
        Me.lblScanProducts.Text = "Scan Products"
        '
        'txtDispatchedProducts
        '
        Me.txtDispatchedProducts.AllowHold = False
        Me.txtDispatchedProducts.AllowiWeightBarCodeScanning = False
        Me.txtDispatchedProducts.ApplyLineItemFilter = False
        Me.txtDispatchedProducts.ClearAfterSelection = True
        Me.txtDispatchedProducts.CombinitionCode = ""
        Me.txtDispatchedProducts.CombinitionID = 0
        Me.txtDispatchedProducts.CombinitionName = ""
        Me.txtDispatchedProducts.CostPrice = 0R
        Me.txtDispatchedProducts.CustomerBarCodeEnabled = False
        Me.txtDispatchedProducts.EditMask = Nothing
        Me.txtDispatchedProducts.FilterByLineItemCombo = Nothing
        Me.txtDispatchedProducts.IsNewRecord = False
        Me.txtDispatchedProducts.KeepFocus = True
        Me.txtDispatchedProducts.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtDispatchedProducts.LastSelectedLineItem = Nothing
        Me.txtDispatchedProducts.LineItemID = 0
        Me.txtDispatchedProducts.LineItemName = ""
        Me.txtDispatchedProducts.Location = New System.Drawing.Point(117, 15)
        Me.txtDispatchedProducts.Name = "txtDispatchedProducts"
        Me.txtDispatchedProducts.NewMode = False
        Me.txtDispatchedProducts.Price = 0R
        Me.txtDispatchedProducts.ProductCode = ""
        Me.txtDispatchedProducts.ProductCombinitionID = 0
        Me.txtDispatchedProducts.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtDispatchedProducts.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.txtDispatchedProducts.ProductID = 0
        Me.txtDispatchedProducts.ProductItemID = 0
        Me.txtDispatchedProducts.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtDispatchedProducts.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtDispatchedProducts.SessionQty = 0R
        Me.txtDispatchedProducts.Size = New System.Drawing.Size(181, 21)
        Me.txtDispatchedProducts.SizeCode = ""
        Me.txtDispatchedProducts.SizeID = 0
        Me.txtDispatchedProducts.SizeName = ""
        Me.txtDispatchedProducts.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtDispatchedProducts.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtDispatchedProducts.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtDispatchedProducts.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtDispatchedProducts.Stock = 0R
        Me.txtDispatchedProducts.TabIndex = 35
        Me.txtDispatchedProducts.Tag = "IsRequired"
        Me.txtDispatchedProducts.UsingForSessions = False
        Me.txtDispatchedProducts.VAT = 0R
        Me.txtDispatchedProducts.VatType = ""
        Me.txtDispatchedProducts.VatValue = 0R
        Me.txtDispatchedProducts.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'btnDispatchCopy
        '
        Me.btnDispatchCopy.Image = CType(resources.GetObject("btnDispatchCopy.Image"), System.Drawing.Image)
        Me.btnDispatchCopy.Location = New System.Drawing.Point(432, 15)
        Me.btnDispatchCopy.Name = "btnDispatchCopy"
        Me.btnDispatchCopy.Size = New System.Drawing.Size(38, 24)
        Me.btnDispatchCopy.TabIndex = 29
        Me.btnDispatchCopy.Tag = "HideText"
        Me.btnDispatchCopy.UseVisualStyleBackColor = True
        '
        'lblDispatchBy
        '
        Me.lblDispatchBy.AutoSize = True
        Me.lblDispatchBy.Location = New System.Drawing.Point(6, 39)
        Me.lblDispatchBy.Name = "lblDispatchBy"
        Me.lblDispatchBy.Size = New System.Drawing.Size(99, 13)
        Me.lblDispatchBy.TabIndex = 47
        Me.lblDispatchBy.Text = "Dispatch Person"
        '
        'dtpDispatchDate
        '
        Me.dtpDispatchDate.AutoSize = True
        Me.dtpDispatchDate.Location = New System.Drawing.Point(307, 64)
        Me.dtpDispatchDate.Name = "dtpDispatchDate"
        Me.dtpDispatchDate.Size = New System.Drawing.Size(34, 13)
        Me.dtpDispatchDate.TabIndex = 32
        Me.dtpDispatchDate.Text = "Date"
        '
        'TabPgSTRAdjustment
        '
        Me.TabPgSTRAdjustment.Controls.Add(Me.GroupBox17)
        Me.TabPgSTRAdjustment.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSTRAdjustment.Name = "TabPgSTRAdjustment"
        Me.TabPgSTRAdjustment.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSTRAdjustment.Size = New System.Drawing.Size(1009, 404)
        Me.TabPgSTRAdjustment.TabIndex = 3
        Me.TabPgSTRAdjustment.Text = "Adjustment/New STR"
        Me.TabPgSTRAdjustment.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.btnShiftQuantity)
        Me.GroupBox17.Controls.Add(Me.btnSetShop)
        Me.GroupBox17.Controls.Add(Me.Label1)
        Me.GroupBox17.Controls.Add(Me.UiCtrlGridBar5)
        Me.GroupBox17.Controls.Add(Me.grdNewSTR)
        Me.GroupBox17.Controls.Add(Me.lstReceivingShops)
        Me.GroupBox17.Controls.Add(Me.Label19)
        Me.GroupBox17.Controls.Add(Me.grdSTRAdjustment)
        Me.GroupBox17.Controls.Add(Me.UiCtrlGridBar4)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(1, 3)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1004, 429)
        Me.GroupBox17.TabIndex = 6
        Me.GroupBox17.TabStop = False
        '
        'btnShiftQuantity
        '
        Me.btnShiftQuantity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShiftQuantity.Location = New System.Drawing.Point(164, 141)
        Me.btnShiftQuantity.Name = "btnShiftQuantity"
        Me.btnShiftQuantity.Size = New System.Drawing.Size(152, 23)
        Me.btnShiftQuantity.TabIndex = 80
        Me.btnShiftQuantity.Tag = "HideText"
        Me.btnShiftQuantity.Text = "Shift Quantity"
        Me.btnShiftQuantity.UseVisualStyleBackColor = True
        '
        'btnSetShop
        '
        Me.btnSetShop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetShop.Location = New System.Drawing.Point(20, 141)
        Me.btnSetShop.Name = "btnSetShop"
        Me.btnSetShop.Size = New System.Drawing.Size(138, 23)
        Me.btnSetShop.TabIndex = 79
        Me.btnSetShop.Tag = "HideText"
        Me.btnSetShop.Text = "Set Shop"
        Me.btnSetShop.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(324, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 16)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "New STR Grid Control"
        '
        'UiCtrlGridBar5
        '
        Me.UiCtrlGridBar5.Location = New System.Drawing.Point(322, 11)
        Me.UiCtrlGridBar5.MyGrid = Me.grdNewSTR
        Me.UiCtrlGridBar5.Name = "UiCtrlGridBar5"
        Me.UiCtrlGridBar5.Size = New System.Drawing.Size(665, 25)
        Me.UiCtrlGridBar5.TabIndex = 60
        Me.UiCtrlGridBar5.TabStop = False
        '
        'grdNewSTR
        '
        Me.grdNewSTR.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdNewSTR.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdNewSTR.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdNewSTR.EmptyRows = True
        Me.grdNewSTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdNewSTR.GroupByBoxVisible = False
        Me.grdNewSTR.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdNewSTR.Location = New System.Drawing.Point(322, 56)
        Me.grdNewSTR.Name = "grdNewSTR"
        Me.grdNewSTR.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdNewSTR.Size = New System.Drawing.Size(665, 108)
        Me.grdNewSTR.TabIndex = 59
        Me.grdNewSTR.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.grdNewSTR.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'lstReceivingShops
        '
        Me.lstReceivingShops.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstReceivingShops.FormattingEnabled = True
        Me.lstReceivingShops.Location = New System.Drawing.Point(19, 32)
        Me.lstReceivingShops.Name = "lstReceivingShops"
        Me.lstReceivingShops.Size = New System.Drawing.Size(297, 106)
        Me.lstReceivingShops.TabIndex = 58
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(16, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(101, 13)
        Me.Label19.TabIndex = 57
        Me.Label19.Text = "Receiving Shops"
        '
        'grdSTRAdjustment
        '
        Me.grdSTRAdjustment.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdSTRAdjustment.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSTRAdjustment.EmptyRows = True
        Me.grdSTRAdjustment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSTRAdjustment.GroupByBoxVisible = False
        Me.grdSTRAdjustment.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdSTRAdjustment.Location = New System.Drawing.Point(5, 208)
        Me.grdSTRAdjustment.Name = "grdSTRAdjustment"
        Me.grdSTRAdjustment.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdSTRAdjustment.Size = New System.Drawing.Size(993, 213)
        Me.grdSTRAdjustment.TabIndex = 7
        Me.grdSTRAdjustment.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.grdSTRAdjustment.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar4
        '
        Me.UiCtrlGridBar4.Location = New System.Drawing.Point(6, 177)
        Me.UiCtrlGridBar4.MyGrid = Me.grdSTRAdjustment
        Me.UiCtrlGridBar4.Name = "UiCtrlGridBar4"
        Me.UiCtrlGridBar4.Size = New System.Drawing.Size(989, 25)
        Me.UiCtrlGridBar4.TabIndex = 6
        Me.UiCtrlGridBar4.TabStop = False
        '
        'TbPagAdjustmentViewer
        '
        Me.TbPagAdjustmentViewer.Controls.Add(Me.GroupBox3)
        Me.TbPagAdjustmentViewer.Location = New System.Drawing.Point(4, 22)
        Me.TbPagAdjustmentViewer.Name = "TbPagAdjustmentViewer"
        Me.TbPagAdjustmentViewer.Padding = New System.Windows.Forms.Padding(3)
        Me.TbPagAdjustmentViewer.Size = New System.Drawing.Size(1009, 404)
        Me.TbPagAdjustmentViewer.TabIndex = 4
        Me.TbPagAdjustmentViewer.Text = "Adjustment Viewer"
        Me.TbPagAdjustmentViewer.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grdAdjustmentViewer)
        Me.GroupBox3.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(2, -1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1004, 429)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'grdAdjustmentViewer
        '
        Me.grdAdjustmentViewer.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAdjustmentViewer.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAdjustmentViewer.EmptyRows = True
        Me.grdAdjustmentViewer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAdjustmentViewer.GroupByBoxVisible = False
        Me.grdAdjustmentViewer.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAdjustmentViewer.Location = New System.Drawing.Point(5, 36)
        Me.grdAdjustmentViewer.Name = "grdAdjustmentViewer"
        Me.grdAdjustmentViewer.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAdjustmentViewer.Size = New System.Drawing.Size(993, 385)
        Me.grdAdjustmentViewer.TabIndex = 7
        Me.grdAdjustmentViewer.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.grdAdjustmentViewer.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(2, 9)
        Me.UiCtrlGridBar3.MyGrid = Me.grdAdjustmentViewer
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(995, 25)
        Me.UiCtrlGridBar3.TabIndex = 6
        Me.UiCtrlGridBar3.TabStop = False
        '
        'grpDates
        '
        Me.grpDates.Controls.Add(Me.Button2)
        Me.grpDates.Controls.Add(Me.uiReceiveDateToUpdate)
        Me.grpDates.Controls.Add(Me.uiDispatchDateToUpdate)
        Me.grpDates.Controls.Add(Me.uibtnDatesUpdates)
        Me.grpDates.Controls.Add(Me.Label7)
        Me.grpDates.Controls.Add(Me.Label8)
        Me.grpDates.Location = New System.Drawing.Point(209, 294)
        Me.grpDates.Name = "grpDates"
        Me.grpDates.Size = New System.Drawing.Size(613, 47)
        Me.grpDates.TabIndex = 56
        Me.grpDates.TabStop = False
        Me.grpDates.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(501, 14)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 23)
        Me.Button2.TabIndex = 60
        Me.Button2.Tag = "HideText"
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'uiReceiveDateToUpdate
        '
        Me.uiReceiveDateToUpdate.Checked = False
        Me.uiReceiveDateToUpdate.CustomFormat = "dd-MMM-yyyy"
        Me.uiReceiveDateToUpdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.uiReceiveDateToUpdate.Location = New System.Drawing.Point(295, 14)
        Me.uiReceiveDateToUpdate.Name = "uiReceiveDateToUpdate"
        Me.uiReceiveDateToUpdate.Size = New System.Drawing.Size(94, 20)
        Me.uiReceiveDateToUpdate.TabIndex = 59
        '
        'uiDispatchDateToUpdate
        '
        Me.uiDispatchDateToUpdate.Checked = False
        Me.uiDispatchDateToUpdate.CustomFormat = "dd-MMM-yyyy"
        Me.uiDispatchDateToUpdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.uiDispatchDateToUpdate.Location = New System.Drawing.Point(106, 14)
        Me.uiDispatchDateToUpdate.Name = "uiDispatchDateToUpdate"
        Me.uiDispatchDateToUpdate.Size = New System.Drawing.Size(94, 20)
        Me.uiDispatchDateToUpdate.TabIndex = 58
        '
        'uibtnDatesUpdates
        '
        Me.uibtnDatesUpdates.Location = New System.Drawing.Point(395, 14)
        Me.uibtnDatesUpdates.Name = "uibtnDatesUpdates"
        Me.uibtnDatesUpdates.Size = New System.Drawing.Size(104, 23)
        Me.uibtnDatesUpdates.TabIndex = 57
        Me.uibtnDatesUpdates.Tag = "HideText"
        Me.uibtnDatesUpdates.Text = "Update"
        Me.uibtnDatesUpdates.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(206, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Receive Date"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Dispatch Date"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(279, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 23)
        Me.Button1.TabIndex = 57
        Me.Button1.Tag = "HideText"
        Me.Button1.Text = "Ok"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(190, 16)
        Me.TextBox1.MaxLength = 250
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(75, 20)
        Me.TextBox1.TabIndex = 56
        Me.TextBox1.Tag = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(132, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Quantity"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(54, 16)
        Me.TextBox2.MaxLength = 250
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(75, 20)
        Me.TextBox2.TabIndex = 54
        Me.TextBox2.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Count"
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX1.EmptyRows = True
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(9, 40)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Size = New System.Drawing.Size(516, 174)
        Me.GridEX1.TabIndex = 8
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCellWithinRowWrap
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'frmSTRProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpDates)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSTRProcess"
        Me.Text = "Process STR"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grprptCriteria.ResumeLayout(False)
        Me.grprptCriteria.PerformLayout()
        Me.frmReportRetailCostFrame.ResumeLayout(False)
        Me.frmReportRetailCostFrame.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabSTRProcess.ResumeLayout(False)
        Me.TabPgSTRViewer.ResumeLayout(False)
        Me.grdResult.ResumeLayout(False)
        Me.grpShowValues.ResumeLayout(False)
        Me.grpShowValues.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpFilterGrid.ResumeLayout(False)
        Me.grpFilterDateRange.ResumeLayout(False)
        Me.grpFilterDateRange.PerformLayout()
        Me.grpMasterNo.ResumeLayout(False)
        Me.grpMasterNo.PerformLayout()
        Me.grpActivityType.ResumeLayout(False)
        Me.grpActivityType.PerformLayout()
        Me.TabPgSTRReceiver.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.grpCartoonsDetail.ResumeLayout(False)
        Me.grpCartoonsDetail.PerformLayout()
        CType(Me.grdCartoons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDispatchReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.grpReceive.ResumeLayout(False)
        Me.grpReceive.PerformLayout()
        Me.grpDispatch.ResumeLayout(False)
        Me.grpDispatch.PerformLayout()
        Me.TabPgSTRAdjustment.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        CType(Me.grdNewSTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSTRAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbPagAdjustmentViewer.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.grdAdjustmentViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDates.ResumeLayout(False)
        Me.grpDates.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
