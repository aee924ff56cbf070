Partial Class frmAlteration
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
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
        Me.btnCopyNew = New System.Windows.Forms.Button()
        Me.TabOrderSearch = New System.Windows.Forms.TabControl()
        Me.TabPgNewOrderAlteration = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpMultipleMemberSearch = New System.Windows.Forms.GroupBox()
        Me.grpProductSKU = New System.Windows.Forms.GroupBox()
        Me.ddlLineItem = New System.Windows.Forms.ComboBox()
        Me.chkHold = New System.Windows.Forms.CheckBox()
        Me.txtProductCode = New Zenbevel.uiCtrlProductCode()
        Me.chkPrintInvoice = New System.Windows.Forms.CheckBox()
        Me.grpClosing = New System.Windows.Forms.GroupBox()
        Me.btnTimeBarred = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtTimeBarredComments = New System.Windows.Forms.TextBox()
        Me.txtClosingComments = New System.Windows.Forms.TextBox()
        Me.dtpTimeBarred = New System.Windows.Forms.DateTimePicker()
        Me.dtpClosingDate = New System.Windows.Forms.DateTimePicker()
        Me.grpClosingPaymentMode = New System.Windows.Forms.GroupBox()
        Me.optClosingCreditCard = New System.Windows.Forms.RadioButton()
        Me.optClosingCash = New System.Windows.Forms.RadioButton()
        Me.lblClosingCreditCard = New System.Windows.Forms.Label()
        Me.lblClosingCash = New System.Windows.Forms.Label()
        Me.ddlClosingPayMode = New System.Windows.Forms.ComboBox()
        Me.btnBalanceUpdate = New System.Windows.Forms.Button()
        Me.txtNewReceipt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtClosingBalance = New System.Windows.Forms.TextBox()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.txtClosingAdvance = New System.Windows.Forms.TextBox()
        Me.txtClosingTotal = New System.Windows.Forms.TextBox()
        Me.lblClosingTotal = New System.Windows.Forms.Label()
        Me.lblClosingAdvance = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.grpPaymentMode = New System.Windows.Forms.GroupBox()
        Me.optCreditCard = New System.Windows.Forms.RadioButton()
        Me.optCash = New System.Windows.Forms.RadioButton()
        Me.lblCreditCard = New System.Windows.Forms.Label()
        Me.lblCredit = New System.Windows.Forms.Label()
        Me.cboCreditCard = New System.Windows.Forms.ComboBox()
        Me.txtAdvance = New System.Windows.Forms.TextBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblAdvance = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.grdDtlInput = New System.Windows.Forms.GroupBox()
        Me.grdDetailEntry = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.UiCtrlCustomerCode1 = New Zenbevel.uiCtrlCustomerCode()
        Me.txtCustomer = New System.Windows.Forms.TextBox()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.lblDeliveryDate = New System.Windows.Forms.Label()
        Me.lblRefNo = New System.Windows.Forms.Label()
        Me.dtpDeliveryDate = New System.Windows.Forms.DateTimePicker()
        Me.lblOrderDate = New System.Windows.Forms.Label()
        Me.dtpTryDate = New System.Windows.Forms.DateTimePicker()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblTryDate = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.dtpOrderDate = New System.Windows.Forms.DateTimePicker()
        Me.grpAlteration = New System.Windows.Forms.GroupBox()
        Me.optNewOrder = New System.Windows.Forms.RadioButton()
        Me.optAlteration = New System.Windows.Forms.RadioButton()
        Me.lblNewOrder = New System.Windows.Forms.Label()
        Me.lblAlteration = New System.Windows.Forms.Label()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.grpTechDtl = New System.Windows.Forms.GroupBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btn3Print = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.grpOrderStatus = New System.Windows.Forms.GroupBox()
        Me.ddlSearchStatus = New System.Windows.Forms.ComboBox()
        Me.lblSearchMobile = New System.Windows.Forms.Label()
        Me.grpOrderType = New System.Windows.Forms.GroupBox()
        Me.optSearchBoth = New System.Windows.Forms.RadioButton()
        Me.optSearchAlteration = New System.Windows.Forms.RadioButton()
        Me.optSearchNewOrder = New System.Windows.Forms.RadioButton()
        Me.grpRefRange = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtRange2 = New System.Windows.Forms.TextBox()
        Me.txtRange1 = New System.Windows.Forms.TextBox()
        Me.grpSearchDates = New System.Windows.Forms.GroupBox()
        Me.optSearchAllDates = New System.Windows.Forms.RadioButton()
        Me.optTryDates = New System.Windows.Forms.RadioButton()
        Me.optSearchOrderDates = New System.Windows.Forms.RadioButton()
        Me.optDeliveryDates = New System.Windows.Forms.RadioButton()
        Me.dtpSearchStartDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpSearchEndDate = New System.Windows.Forms.DateTimePicker()
        Me.grpSeacrhPhoneCustomer = New System.Windows.Forms.GroupBox()
        Me.chkShowOpenOrder = New System.Windows.Forms.CheckBox()
        Me.txtSearchCustomer = New System.Windows.Forms.TextBox()
        Me.txtSearchPhone = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TabOrderSearch.SuspendLayout()
        Me.TabPgNewOrderAlteration.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpMultipleMemberSearch.SuspendLayout()
        Me.grpProductSKU.SuspendLayout()
        Me.grpClosing.SuspendLayout()
        Me.grpClosingPaymentMode.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpPaymentMode.SuspendLayout()
        Me.grdDtlInput.SuspendLayout()
        CType(Me.grdDetailEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.grpAlteration.SuspendLayout()
        Me.grpTechDtl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.grpOrderStatus.SuspendLayout()
        Me.grpOrderType.SuspendLayout()
        Me.grpRefRange.SuspendLayout()
        Me.grpSearchDates.SuspendLayout()
        Me.grpSeacrhPhoneCustomer.SuspendLayout()
        Me.SuspendLayout()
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
        'btnCopyNew
        '
        Me.btnCopyNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyNew.Image = My.Resources.Resources.Cancel
        Me.btnCopyNew.Location = New System.Drawing.Point(837, 141)
        Me.btnCopyNew.Name = "btnCopyNew"
        Me.btnCopyNew.Size = New System.Drawing.Size(80, 25)
        Me.btnCopyNew.TabIndex = 9
        Me.btnCopyNew.Tag = "HideText"
        Me.btnCopyNew.Text = " "
        Me.btnCopyNew.UseVisualStyleBackColor = True
        '
        'TabOrderSearch
        '
        Me.TabOrderSearch.Controls.Add(Me.TabPgNewOrderAlteration)
        Me.TabOrderSearch.Controls.Add(Me.TabPage1)
        Me.TabOrderSearch.Location = New System.Drawing.Point(-1, 0)
        Me.TabOrderSearch.Margin = New System.Windows.Forms.Padding(0)
        Me.TabOrderSearch.Name = "TabOrderSearch"
        Me.TabOrderSearch.Padding = New System.Drawing.Point(0, 0)
        Me.TabOrderSearch.SelectedIndex = 0
        Me.TabOrderSearch.Size = New System.Drawing.Size(1028, 555)
        Me.TabOrderSearch.TabIndex = 0
        '
        'TabPgNewOrderAlteration
        '
        Me.TabPgNewOrderAlteration.Controls.Add(Me.GroupBox1)
        Me.TabPgNewOrderAlteration.Location = New System.Drawing.Point(4, 22)
        Me.TabPgNewOrderAlteration.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgNewOrderAlteration.Name = "TabPgNewOrderAlteration"
        Me.TabPgNewOrderAlteration.Size = New System.Drawing.Size(1020, 529)
        Me.TabPgNewOrderAlteration.TabIndex = 0
        Me.TabPgNewOrderAlteration.Text = "New Order/Alteration"
        Me.TabPgNewOrderAlteration.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpMultipleMemberSearch)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1010, 522)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpMultipleMemberSearch
        '
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpProductSKU)
        Me.grpMultipleMemberSearch.Controls.Add(Me.chkPrintInvoice)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpClosing)
        Me.grpMultipleMemberSearch.Controls.Add(Me.GroupBox6)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grdDtlInput)
        Me.grpMultipleMemberSearch.Controls.Add(Me.GroupBox4)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpTechDtl)
        Me.grpMultipleMemberSearch.Location = New System.Drawing.Point(6, 8)
        Me.grpMultipleMemberSearch.Name = "grpMultipleMemberSearch"
        Me.grpMultipleMemberSearch.Size = New System.Drawing.Size(998, 510)
        Me.grpMultipleMemberSearch.TabIndex = 0
        Me.grpMultipleMemberSearch.TabStop = False
        '
        'grpProductSKU
        '
        Me.grpProductSKU.Controls.Add(Me.ddlLineItem)
        Me.grpProductSKU.Controls.Add(Me.chkHold)
        Me.grpProductSKU.Controls.Add(Me.txtProductCode)
        Me.grpProductSKU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductSKU.Location = New System.Drawing.Point(7, 171)
        Me.grpProductSKU.Name = "grpProductSKU"
        Me.grpProductSKU.Size = New System.Drawing.Size(500, 39)
        Me.grpProductSKU.TabIndex = 1
        Me.grpProductSKU.TabStop = False
        Me.grpProductSKU.Text = "Qty/ Product (SKU)"
        '
        'ddlLineItem
        '
        Me.ddlLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlLineItem.FormattingEnabled = True
        Me.ddlLineItem.Location = New System.Drawing.Point(344, 14)
        Me.ddlLineItem.Name = "ddlLineItem"
        Me.ddlLineItem.Size = New System.Drawing.Size(150, 21)
        Me.ddlLineItem.TabIndex = 50
        Me.ddlLineItem.Tag = ""
        Me.ddlLineItem.Visible = False
        '
        'chkHold
        '
        Me.chkHold.AutoSize = True
        Me.chkHold.Location = New System.Drawing.Point(219, 18)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Size = New System.Drawing.Size(48, 17)
        Me.chkHold.TabIndex = 2
        Me.chkHold.TabStop = False
        Me.chkHold.Text = "Hold"
        Me.chkHold.UseVisualStyleBackColor = True
        '
        'txtProductCode
        '
        Me.txtProductCode.AllowHold = False
        Me.txtProductCode.AllowiWeightBarCodeScanning = True
        Me.txtProductCode.ApplyLineItemFilter = True
        Me.txtProductCode.ClearAfterSelection = True
        Me.txtProductCode.CombinitionCode = ""
        Me.txtProductCode.CombinitionID = CType(0, Short)
        Me.txtProductCode.CombinitionName = ""
        Me.txtProductCode.CostPrice = 0R
        Me.txtProductCode.CustomerBarCodeEnabled = True
        Me.txtProductCode.EditMask = Nothing
        Me.txtProductCode.FilterByLineItemCombo = Nothing
        Me.txtProductCode.IsNewRecord = False
        Me.txtProductCode.KeepFocus = True
        Me.txtProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProductCode.LastSelectedLineItem = Nothing
        Me.txtProductCode.LineItemID = 0
        Me.txtProductCode.LineItemName = ""
        Me.txtProductCode.Location = New System.Drawing.Point(7, 15)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.NewMode = False
        Me.txtProductCode.Price = 0R
        Me.txtProductCode.ProductCode = ""
        Me.txtProductCode.ProductCombinitionID = 0
        Me.txtProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.txtProductCode.ProductID = 0
        Me.txtProductCode.ProductItemID = 0
        Me.txtProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProductCode.SessionQty = 0R
        Me.txtProductCode.Size = New System.Drawing.Size(197, 20)
        Me.txtProductCode.SizeCode = ""
        Me.txtProductCode.SizeID = 0
        Me.txtProductCode.SizeName = ""
        Me.txtProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.F4
        Me.txtProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.txtProductCode.Stock = 0R
        Me.txtProductCode.TabIndex = 1
        Me.txtProductCode.Tag = "IsRequired"
        Me.txtProductCode.UsingForSessions = False
        Me.txtProductCode.VAT = 0R
        Me.txtProductCode.VatType = ""
        Me.txtProductCode.VatValue = 0R
        Me.txtProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'chkPrintInvoice
        '
        Me.chkPrintInvoice.AutoSize = True
        Me.chkPrintInvoice.Location = New System.Drawing.Point(4, 488)
        Me.chkPrintInvoice.Name = "chkPrintInvoice"
        Me.chkPrintInvoice.Size = New System.Drawing.Size(85, 17)
        Me.chkPrintInvoice.TabIndex = 3
        Me.chkPrintInvoice.Text = "Print Invoice"
        Me.chkPrintInvoice.UseVisualStyleBackColor = True
        '
        'grpClosing
        '
        Me.grpClosing.Controls.Add(Me.btnTimeBarred)
        Me.grpClosing.Controls.Add(Me.btnClose)
        Me.grpClosing.Controls.Add(Me.txtTimeBarredComments)
        Me.grpClosing.Controls.Add(Me.txtClosingComments)
        Me.grpClosing.Controls.Add(Me.dtpTimeBarred)
        Me.grpClosing.Controls.Add(Me.dtpClosingDate)
        Me.grpClosing.Controls.Add(Me.grpClosingPaymentMode)
        Me.grpClosing.Controls.Add(Me.btnBalanceUpdate)
        Me.grpClosing.Controls.Add(Me.txtNewReceipt)
        Me.grpClosing.Controls.Add(Me.Label9)
        Me.grpClosing.Controls.Add(Me.txtClosingBalance)
        Me.grpClosing.Controls.Add(Me.lblBalance)
        Me.grpClosing.Controls.Add(Me.txtClosingAdvance)
        Me.grpClosing.Controls.Add(Me.txtClosingTotal)
        Me.grpClosing.Controls.Add(Me.lblClosingTotal)
        Me.grpClosing.Controls.Add(Me.lblClosingAdvance)
        Me.grpClosing.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpClosing.Location = New System.Drawing.Point(514, 178)
        Me.grpClosing.Name = "grpClosing"
        Me.grpClosing.Size = New System.Drawing.Size(475, 222)
        Me.grpClosing.TabIndex = 5
        Me.grpClosing.TabStop = False
        Me.grpClosing.Text = "Closing"
        '
        'btnTimeBarred
        '
        Me.btnTimeBarred.Location = New System.Drawing.Point(379, 158)
        Me.btnTimeBarred.Name = "btnTimeBarred"
        Me.btnTimeBarred.Size = New System.Drawing.Size(81, 22)
        Me.btnTimeBarred.TabIndex = 15
        Me.btnTimeBarred.Tag = "HideText"
        Me.btnTimeBarred.Text = "Time Barred"
        Me.btnTimeBarred.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(379, 129)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(81, 22)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Tag = "HideText"
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtTimeBarredComments
        '
        Me.txtTimeBarredComments.Location = New System.Drawing.Point(112, 159)
        Me.txtTimeBarredComments.MaxLength = 250
        Me.txtTimeBarredComments.Name = "txtTimeBarredComments"
        Me.txtTimeBarredComments.Size = New System.Drawing.Size(255, 20)
        Me.txtTimeBarredComments.TabIndex = 14
        Me.txtTimeBarredComments.Tag = ""
        Me.txtTimeBarredComments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtClosingComments
        '
        Me.txtClosingComments.Location = New System.Drawing.Point(112, 130)
        Me.txtClosingComments.MaxLength = 250
        Me.txtClosingComments.Name = "txtClosingComments"
        Me.txtClosingComments.Size = New System.Drawing.Size(255, 20)
        Me.txtClosingComments.TabIndex = 11
        Me.txtClosingComments.Tag = ""
        Me.txtClosingComments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dtpTimeBarred
        '
        Me.dtpTimeBarred.CustomFormat = "dd/MM/yyyy"
        Me.dtpTimeBarred.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTimeBarred.Location = New System.Drawing.Point(9, 159)
        Me.dtpTimeBarred.Name = "dtpTimeBarred"
        Me.dtpTimeBarred.Size = New System.Drawing.Size(100, 20)
        Me.dtpTimeBarred.TabIndex = 13
        '
        'dtpClosingDate
        '
        Me.dtpClosingDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpClosingDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpClosingDate.Location = New System.Drawing.Point(9, 130)
        Me.dtpClosingDate.Name = "dtpClosingDate"
        Me.dtpClosingDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpClosingDate.TabIndex = 10
        '
        'grpClosingPaymentMode
        '
        Me.grpClosingPaymentMode.Controls.Add(Me.optClosingCreditCard)
        Me.grpClosingPaymentMode.Controls.Add(Me.optClosingCash)
        Me.grpClosingPaymentMode.Controls.Add(Me.lblClosingCreditCard)
        Me.grpClosingPaymentMode.Controls.Add(Me.lblClosingCash)
        Me.grpClosingPaymentMode.Controls.Add(Me.ddlClosingPayMode)
        Me.grpClosingPaymentMode.Location = New System.Drawing.Point(239, 19)
        Me.grpClosingPaymentMode.Name = "grpClosingPaymentMode"
        Me.grpClosingPaymentMode.Size = New System.Drawing.Size(224, 68)
        Me.grpClosingPaymentMode.TabIndex = 9
        Me.grpClosingPaymentMode.TabStop = False
        Me.grpClosingPaymentMode.Text = "Mode of Payment"
        '
        'optClosingCreditCard
        '
        Me.optClosingCreditCard.AutoSize = True
        Me.optClosingCreditCard.Location = New System.Drawing.Point(201, 20)
        Me.optClosingCreditCard.Name = "optClosingCreditCard"
        Me.optClosingCreditCard.Size = New System.Drawing.Size(14, 13)
        Me.optClosingCreditCard.TabIndex = 3
        Me.optClosingCreditCard.TabStop = True
        Me.optClosingCreditCard.UseVisualStyleBackColor = True
        '
        'optClosingCash
        '
        Me.optClosingCash.AutoSize = True
        Me.optClosingCash.Location = New System.Drawing.Point(53, 20)
        Me.optClosingCash.Name = "optClosingCash"
        Me.optClosingCash.Size = New System.Drawing.Size(14, 13)
        Me.optClosingCash.TabIndex = 1
        Me.optClosingCash.TabStop = True
        Me.optClosingCash.Tag = "Alteration"
        Me.optClosingCash.UseVisualStyleBackColor = True
        '
        'lblClosingCreditCard
        '
        Me.lblClosingCreditCard.Location = New System.Drawing.Point(129, 19)
        Me.lblClosingCreditCard.Name = "lblClosingCreditCard"
        Me.lblClosingCreditCard.Size = New System.Drawing.Size(71, 15)
        Me.lblClosingCreditCard.TabIndex = 2
        Me.lblClosingCreditCard.Text = "Credit Card"
        '
        'lblClosingCash
        '
        Me.lblClosingCash.Location = New System.Drawing.Point(5, 19)
        Me.lblClosingCash.Name = "lblClosingCash"
        Me.lblClosingCash.Size = New System.Drawing.Size(42, 15)
        Me.lblClosingCash.TabIndex = 0
        Me.lblClosingCash.Text = "Cash"
        '
        'ddlClosingPayMode
        '
        Me.ddlClosingPayMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlClosingPayMode.FormattingEnabled = True
        Me.ddlClosingPayMode.Location = New System.Drawing.Point(8, 41)
        Me.ddlClosingPayMode.Name = "ddlClosingPayMode"
        Me.ddlClosingPayMode.Size = New System.Drawing.Size(207, 21)
        Me.ddlClosingPayMode.TabIndex = 4
        Me.ddlClosingPayMode.Tag = "IsRequired"
        '
        'btnBalanceUpdate
        '
        Me.btnBalanceUpdate.Location = New System.Drawing.Point(240, 101)
        Me.btnBalanceUpdate.Name = "btnBalanceUpdate"
        Me.btnBalanceUpdate.Size = New System.Drawing.Size(92, 22)
        Me.btnBalanceUpdate.TabIndex = 8
        Me.btnBalanceUpdate.Tag = "HideText"
        Me.btnBalanceUpdate.Text = "Balance Update"
        Me.btnBalanceUpdate.UseVisualStyleBackColor = True
        '
        'txtNewReceipt
        '
        Me.txtNewReceipt.Location = New System.Drawing.Point(80, 102)
        Me.txtNewReceipt.MaxLength = 5
        Me.txtNewReceipt.Name = "txtNewReceipt"
        Me.txtNewReceipt.Size = New System.Drawing.Size(148, 20)
        Me.txtNewReceipt.TabIndex = 7
        Me.txtNewReceipt.Tag = ""
        Me.txtNewReceipt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(11, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 15)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "New Receipt"
        '
        'txtClosingBalance
        '
        Me.txtClosingBalance.Location = New System.Drawing.Point(80, 76)
        Me.txtClosingBalance.MaxLength = 5
        Me.txtClosingBalance.Name = "txtClosingBalance"
        Me.txtClosingBalance.ReadOnly = True
        Me.txtClosingBalance.Size = New System.Drawing.Size(148, 20)
        Me.txtClosingBalance.TabIndex = 5
        Me.txtClosingBalance.Tag = ""
        Me.txtClosingBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBalance
        '
        Me.lblBalance.Location = New System.Drawing.Point(11, 79)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(50, 15)
        Me.lblBalance.TabIndex = 4
        Me.lblBalance.Text = "Balance Due"
        '
        'txtClosingAdvance
        '
        Me.txtClosingAdvance.Location = New System.Drawing.Point(80, 50)
        Me.txtClosingAdvance.MaxLength = 5
        Me.txtClosingAdvance.Name = "txtClosingAdvance"
        Me.txtClosingAdvance.ReadOnly = True
        Me.txtClosingAdvance.Size = New System.Drawing.Size(148, 20)
        Me.txtClosingAdvance.TabIndex = 3
        Me.txtClosingAdvance.Tag = ""
        Me.txtClosingAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtClosingTotal
        '
        Me.txtClosingTotal.Location = New System.Drawing.Point(80, 21)
        Me.txtClosingTotal.MaxLength = 5
        Me.txtClosingTotal.Name = "txtClosingTotal"
        Me.txtClosingTotal.ReadOnly = True
        Me.txtClosingTotal.Size = New System.Drawing.Size(148, 20)
        Me.txtClosingTotal.TabIndex = 1
        Me.txtClosingTotal.Tag = ""
        Me.txtClosingTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblClosingTotal
        '
        Me.lblClosingTotal.Location = New System.Drawing.Point(11, 26)
        Me.lblClosingTotal.Name = "lblClosingTotal"
        Me.lblClosingTotal.Size = New System.Drawing.Size(48, 15)
        Me.lblClosingTotal.TabIndex = 0
        Me.lblClosingTotal.Text = "Total Amount"
        '
        'lblClosingAdvance
        '
        Me.lblClosingAdvance.Location = New System.Drawing.Point(11, 53)
        Me.lblClosingAdvance.Name = "lblClosingAdvance"
        Me.lblClosingAdvance.Size = New System.Drawing.Size(56, 15)
        Me.lblClosingAdvance.TabIndex = 2
        Me.lblClosingAdvance.Text = "Advance"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.grpPaymentMode)
        Me.GroupBox6.Controls.Add(Me.txtAdvance)
        Me.GroupBox6.Controls.Add(Me.lblTotal)
        Me.GroupBox6.Controls.Add(Me.lblAdvance)
        Me.GroupBox6.Controls.Add(Me.txtTotal)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(6, 400)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(986, 82)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'grpPaymentMode
        '
        Me.grpPaymentMode.Controls.Add(Me.optCreditCard)
        Me.grpPaymentMode.Controls.Add(Me.optCash)
        Me.grpPaymentMode.Controls.Add(Me.lblCreditCard)
        Me.grpPaymentMode.Controls.Add(Me.lblCredit)
        Me.grpPaymentMode.Controls.Add(Me.cboCreditCard)
        Me.grpPaymentMode.Location = New System.Drawing.Point(6, 10)
        Me.grpPaymentMode.Name = "grpPaymentMode"
        Me.grpPaymentMode.Size = New System.Drawing.Size(224, 68)
        Me.grpPaymentMode.TabIndex = 0
        Me.grpPaymentMode.TabStop = False
        Me.grpPaymentMode.Text = "Mode of Payment"
        '
        'optCreditCard
        '
        Me.optCreditCard.AutoSize = True
        Me.optCreditCard.Location = New System.Drawing.Point(201, 17)
        Me.optCreditCard.Name = "optCreditCard"
        Me.optCreditCard.Size = New System.Drawing.Size(14, 13)
        Me.optCreditCard.TabIndex = 4
        Me.optCreditCard.TabStop = True
        Me.optCreditCard.UseVisualStyleBackColor = True
        '
        'optCash
        '
        Me.optCash.AutoSize = True
        Me.optCash.Location = New System.Drawing.Point(63, 20)
        Me.optCash.Name = "optCash"
        Me.optCash.Size = New System.Drawing.Size(14, 13)
        Me.optCash.TabIndex = 1
        Me.optCash.TabStop = True
        Me.optCash.Tag = "Alteration"
        Me.optCash.UseVisualStyleBackColor = True
        '
        'lblCreditCard
        '
        Me.lblCreditCard.Location = New System.Drawing.Point(129, 16)
        Me.lblCreditCard.Name = "lblCreditCard"
        Me.lblCreditCard.Size = New System.Drawing.Size(71, 15)
        Me.lblCreditCard.TabIndex = 2
        Me.lblCreditCard.Text = "Credit Card"
        '
        'lblCredit
        '
        Me.lblCredit.Location = New System.Drawing.Point(5, 19)
        Me.lblCredit.Name = "lblCredit"
        Me.lblCredit.Size = New System.Drawing.Size(55, 15)
        Me.lblCredit.TabIndex = 0
        Me.lblCredit.Text = "Cash"
        '
        'cboCreditCard
        '
        Me.cboCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCreditCard.FormattingEnabled = True
        Me.cboCreditCard.Location = New System.Drawing.Point(8, 39)
        Me.cboCreditCard.Name = "cboCreditCard"
        Me.cboCreditCard.Size = New System.Drawing.Size(207, 21)
        Me.cboCreditCard.TabIndex = 3
        Me.cboCreditCard.Tag = ""
        '
        'txtAdvance
        '
        Me.txtAdvance.Location = New System.Drawing.Point(302, 53)
        Me.txtAdvance.MaxLength = 5
        Me.txtAdvance.Name = "txtAdvance"
        Me.txtAdvance.Size = New System.Drawing.Size(148, 20)
        Me.txtAdvance.TabIndex = 4
        Me.txtAdvance.Tag = ""
        Me.txtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(240, 29)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(48, 15)
        Me.lblTotal.TabIndex = 1
        Me.lblTotal.Text = "Total Amount"
        '
        'lblAdvance
        '
        Me.lblAdvance.Location = New System.Drawing.Point(239, 56)
        Me.lblAdvance.Name = "lblAdvance"
        Me.lblAdvance.Size = New System.Drawing.Size(56, 15)
        Me.lblAdvance.TabIndex = 3
        Me.lblAdvance.Text = "Advance"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(302, 24)
        Me.txtTotal.MaxLength = 5
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(148, 20)
        Me.txtTotal.TabIndex = 2
        Me.txtTotal.Tag = ""
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grdDtlInput
        '
        Me.grdDtlInput.Controls.Add(Me.grdDetailEntry)
        Me.grdDtlInput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grdDtlInput.Location = New System.Drawing.Point(6, 208)
        Me.grdDtlInput.Name = "grdDtlInput"
        Me.grdDtlInput.Size = New System.Drawing.Size(501, 192)
        Me.grdDtlInput.TabIndex = 2
        Me.grdDtlInput.TabStop = False
        '
        'grdDetailEntry
        '
        Me.grdDetailEntry.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDetailEntry.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDetailEntry.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDetailEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDetailEntry.GroupByBoxVisible = False
        Me.grdDetailEntry.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDetailEntry.Location = New System.Drawing.Point(8, 11)
        Me.grdDetailEntry.Name = "grdDetailEntry"
        Me.grdDetailEntry.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDetailEntry.Size = New System.Drawing.Size(479, 177)
        Me.grdDetailEntry.TabIndex = 0
        Me.grdDetailEntry.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdDetailEntry.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.UiCtrlCustomerCode1)
        Me.GroupBox4.Controls.Add(Me.txtCustomer)
        Me.GroupBox4.Controls.Add(Me.txtRefNo)
        Me.GroupBox4.Controls.Add(Me.lblDeliveryDate)
        Me.GroupBox4.Controls.Add(Me.lblRefNo)
        Me.GroupBox4.Controls.Add(Me.dtpDeliveryDate)
        Me.GroupBox4.Controls.Add(Me.lblOrderDate)
        Me.GroupBox4.Controls.Add(Me.dtpTryDate)
        Me.GroupBox4.Controls.Add(Me.lblAddress)
        Me.GroupBox4.Controls.Add(Me.lblTryDate)
        Me.GroupBox4.Controls.Add(Me.txtAddress)
        Me.GroupBox4.Controls.Add(Me.dtpOrderDate)
        Me.GroupBox4.Controls.Add(Me.grpAlteration)
        Me.GroupBox4.Controls.Add(Me.lblCustomer)
        Me.GroupBox4.Controls.Add(Me.txtPhone)
        Me.GroupBox4.Controls.Add(Me.lblPhone)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(502, 159)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'UiCtrlCustomerCode1
        '
        Me.UiCtrlCustomerCode1.CustomerCreditLimit = CType(0, Long)
        Me.UiCtrlCustomerCode1.CustomerID = 0
        Me.UiCtrlCustomerCode1.CustomerName = Nothing
        Me.UiCtrlCustomerCode1.CustomerTypeID = 0
        Me.UiCtrlCustomerCode1.DiscountPercentage = 0R
        Me.UiCtrlCustomerCode1.EnableSecurity = False
        Me.UiCtrlCustomerCode1.FilterByShopID = 0
        Me.UiCtrlCustomerCode1.HaveEndDate = False
        Me.UiCtrlCustomerCode1.HelpKeyPressed = False
        Me.UiCtrlCustomerCode1.isCreditAllow = False
        Me.UiCtrlCustomerCode1.IsShopUser = False
        Me.UiCtrlCustomerCode1.Location = New System.Drawing.Point(78, 46)
        Me.UiCtrlCustomerCode1.MobilePhone = Nothing
        Me.UiCtrlCustomerCode1.Name = "UiCtrlCustomerCode1"
        Me.UiCtrlCustomerCode1.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCtrlCustomerCode1.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode1.ShowAddCustomer = True
        Me.UiCtrlCustomerCode1.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode1.Size = New System.Drawing.Size(130, 20)
        Me.UiCtrlCustomerCode1.TabIndex = 16
        Me.UiCtrlCustomerCode1.Tag = ""
        '
        'txtCustomer
        '
        Me.txtCustomer.Location = New System.Drawing.Point(214, 44)
        Me.txtCustomer.MaxLength = 15
        Me.txtCustomer.Name = "txtCustomer"
        Me.txtCustomer.Size = New System.Drawing.Size(101, 20)
        Me.txtCustomer.TabIndex = 15
        Me.txtCustomer.Tag = "IsRequired"
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(78, 19)
        Me.txtRefNo.MaxLength = 50
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.ReadOnly = True
        Me.txtRefNo.Size = New System.Drawing.Size(130, 20)
        Me.txtRefNo.TabIndex = 1
        Me.txtRefNo.Tag = ""
        '
        'lblDeliveryDate
        '
        Me.lblDeliveryDate.Location = New System.Drawing.Point(331, 138)
        Me.lblDeliveryDate.Name = "lblDeliveryDate"
        Me.lblDeliveryDate.Size = New System.Drawing.Size(71, 17)
        Me.lblDeliveryDate.TabIndex = 12
        Me.lblDeliveryDate.Text = "Delivery Date"
        '
        'lblRefNo
        '
        Me.lblRefNo.Location = New System.Drawing.Point(6, 20)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(78, 15)
        Me.lblRefNo.TabIndex = 0
        Me.lblRefNo.Text = "Ref #"
        '
        'dtpDeliveryDate
        '
        Me.dtpDeliveryDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpDeliveryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeliveryDate.Location = New System.Drawing.Point(404, 135)
        Me.dtpDeliveryDate.Name = "dtpDeliveryDate"
        Me.dtpDeliveryDate.Size = New System.Drawing.Size(91, 20)
        Me.dtpDeliveryDate.TabIndex = 13
        '
        'lblOrderDate
        '
        Me.lblOrderDate.Location = New System.Drawing.Point(6, 138)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(72, 17)
        Me.lblOrderDate.TabIndex = 8
        Me.lblOrderDate.Text = "Order Date"
        '
        'dtpTryDate
        '
        Me.dtpTryDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpTryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTryDate.Location = New System.Drawing.Point(224, 135)
        Me.dtpTryDate.Name = "dtpTryDate"
        Me.dtpTryDate.ShowCheckBox = True
        Me.dtpTryDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpTryDate.TabIndex = 11
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(6, 74)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(66, 15)
        Me.lblAddress.TabIndex = 6
        Me.lblAddress.Text = "Address"
        '
        'lblTryDate
        '
        Me.lblTryDate.Location = New System.Drawing.Point(175, 138)
        Me.lblTryDate.Name = "lblTryDate"
        Me.lblTryDate.Size = New System.Drawing.Size(52, 17)
        Me.lblTryDate.TabIndex = 10
        Me.lblTryDate.Text = "Try Date"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(78, 71)
        Me.txtAddress.MaxLength = 250
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(418, 59)
        Me.txtAddress.TabIndex = 7
        Me.txtAddress.Tag = ""
        '
        'dtpOrderDate
        '
        Me.dtpOrderDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpOrderDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOrderDate.Location = New System.Drawing.Point(78, 135)
        Me.dtpOrderDate.Name = "dtpOrderDate"
        Me.dtpOrderDate.Size = New System.Drawing.Size(93, 20)
        Me.dtpOrderDate.TabIndex = 9
        '
        'grpAlteration
        '
        Me.grpAlteration.Controls.Add(Me.optNewOrder)
        Me.grpAlteration.Controls.Add(Me.optAlteration)
        Me.grpAlteration.Controls.Add(Me.lblNewOrder)
        Me.grpAlteration.Controls.Add(Me.lblAlteration)
        Me.grpAlteration.Location = New System.Drawing.Point(214, 11)
        Me.grpAlteration.Name = "grpAlteration"
        Me.grpAlteration.Size = New System.Drawing.Size(282, 28)
        Me.grpAlteration.TabIndex = 2
        Me.grpAlteration.TabStop = False
        '
        'optNewOrder
        '
        Me.optNewOrder.AutoSize = True
        Me.optNewOrder.Location = New System.Drawing.Point(216, 11)
        Me.optNewOrder.Name = "optNewOrder"
        Me.optNewOrder.Size = New System.Drawing.Size(14, 13)
        Me.optNewOrder.TabIndex = 2
        Me.optNewOrder.TabStop = True
        Me.optNewOrder.UseVisualStyleBackColor = True
        '
        'optAlteration
        '
        Me.optAlteration.AutoSize = True
        Me.optAlteration.Location = New System.Drawing.Point(77, 11)
        Me.optAlteration.Name = "optAlteration"
        Me.optAlteration.Size = New System.Drawing.Size(14, 13)
        Me.optAlteration.TabIndex = 0
        Me.optAlteration.TabStop = True
        Me.optAlteration.Tag = "Alteration"
        Me.optAlteration.UseVisualStyleBackColor = True
        '
        'lblNewOrder
        '
        Me.lblNewOrder.Location = New System.Drawing.Point(144, 10)
        Me.lblNewOrder.Name = "lblNewOrder"
        Me.lblNewOrder.Size = New System.Drawing.Size(71, 15)
        Me.lblNewOrder.TabIndex = 1
        Me.lblNewOrder.Text = "New Order"
        '
        'lblAlteration
        '
        Me.lblAlteration.Location = New System.Drawing.Point(19, 10)
        Me.lblAlteration.Name = "lblAlteration"
        Me.lblAlteration.Size = New System.Drawing.Size(55, 15)
        Me.lblAlteration.TabIndex = 0
        Me.lblAlteration.Text = "Alteration"
        '
        'lblCustomer
        '
        Me.lblCustomer.Location = New System.Drawing.Point(6, 47)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(66, 15)
        Me.lblCustomer.TabIndex = 2
        Me.lblCustomer.Text = "Customer"
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(376, 44)
        Me.txtPhone.MaxLength = 15
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(120, 20)
        Me.txtPhone.TabIndex = 5
        Me.txtPhone.Tag = "IsRequired"
        Me.txtPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPhone
        '
        Me.lblPhone.Location = New System.Drawing.Point(314, 47)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(48, 15)
        Me.lblPhone.TabIndex = 4
        Me.lblPhone.Text = "Phone #"
        '
        'grpTechDtl
        '
        Me.grpTechDtl.Controls.Add(Me.txtDescription)
        Me.grpTechDtl.Location = New System.Drawing.Point(514, 7)
        Me.grpTechDtl.Name = "grpTechDtl"
        Me.grpTechDtl.Size = New System.Drawing.Size(478, 165)
        Me.grpTechDtl.TabIndex = 4
        Me.grpTechDtl.TabStop = False
        Me.grpTechDtl.Text = "Technical Detail"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(7, 14)
        Me.txtDescription.MaxLength = 800
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(466, 145)
        Me.txtDescription.TabIndex = 0
        Me.txtDescription.Tag = ""
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox10)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1020, 529)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Search Result"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.grdAllRecords)
        Me.GroupBox10.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(4, 180)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(1010, 345)
        Me.GroupBox10.TabIndex = 4
        Me.GroupBox10.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(4, 39)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(998, 301)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar3.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(1001, 25)
        Me.UiCtrlGridBar3.TabIndex = 6
        Me.UiCtrlGridBar3.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btn3Print)
        Me.GroupBox9.Controls.Add(Me.btnCopyNew)
        Me.GroupBox9.Controls.Add(Me.btnPrint)
        Me.GroupBox9.Controls.Add(Me.btnReset)
        Me.GroupBox9.Controls.Add(Me.grpOrderStatus)
        Me.GroupBox9.Controls.Add(Me.grpOrderType)
        Me.GroupBox9.Controls.Add(Me.grpRefRange)
        Me.GroupBox9.Controls.Add(Me.grpSearchDates)
        Me.GroupBox9.Controls.Add(Me.grpSeacrhPhoneCustomer)
        Me.GroupBox9.Controls.Add(Me.btnSearch)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(1010, 175)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        '
        'btn3Print
        '
        Me.btn3Print.Location = New System.Drawing.Point(924, 110)
        Me.btn3Print.Name = "btn3Print"
        Me.btn3Print.Size = New System.Drawing.Size(80, 25)
        Me.btn3Print.TabIndex = 10
        Me.btn3Print.Tag = "HideText"
        Me.btn3Print.Text = "Print 3 inch"
        Me.btn3Print.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(925, 141)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 25)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(627, 141)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(80, 25)
        Me.btnReset.TabIndex = 6
        Me.btnReset.Tag = "HideText"
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'grpOrderStatus
        '
        Me.grpOrderStatus.Controls.Add(Me.ddlSearchStatus)
        Me.grpOrderStatus.Controls.Add(Me.lblSearchMobile)
        Me.grpOrderStatus.Location = New System.Drawing.Point(339, 9)
        Me.grpOrderStatus.Name = "grpOrderStatus"
        Me.grpOrderStatus.Size = New System.Drawing.Size(189, 68)
        Me.grpOrderStatus.TabIndex = 1
        Me.grpOrderStatus.TabStop = False
        Me.grpOrderStatus.Text = "Order Status"
        '
        'ddlSearchStatus
        '
        Me.ddlSearchStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSearchStatus.FormattingEnabled = True
        Me.ddlSearchStatus.Location = New System.Drawing.Point(77, 19)
        Me.ddlSearchStatus.Name = "ddlSearchStatus"
        Me.ddlSearchStatus.Size = New System.Drawing.Size(111, 21)
        Me.ddlSearchStatus.TabIndex = 1
        Me.ddlSearchStatus.Tag = "IsRequired"
        '
        'lblSearchMobile
        '
        Me.lblSearchMobile.Location = New System.Drawing.Point(6, 22)
        Me.lblSearchMobile.Name = "lblSearchMobile"
        Me.lblSearchMobile.Size = New System.Drawing.Size(72, 15)
        Me.lblSearchMobile.TabIndex = 0
        Me.lblSearchMobile.Text = "Order Status"
        '
        'grpOrderType
        '
        Me.grpOrderType.Controls.Add(Me.optSearchBoth)
        Me.grpOrderType.Controls.Add(Me.optSearchAlteration)
        Me.grpOrderType.Controls.Add(Me.optSearchNewOrder)
        Me.grpOrderType.Location = New System.Drawing.Point(272, 83)
        Me.grpOrderType.Name = "grpOrderType"
        Me.grpOrderType.Size = New System.Drawing.Size(256, 41)
        Me.grpOrderType.TabIndex = 3
        Me.grpOrderType.TabStop = False
        Me.grpOrderType.Text = "Order Type"
        '
        'optSearchBoth
        '
        Me.optSearchBoth.AutoSize = True
        Me.optSearchBoth.Location = New System.Drawing.Point(183, 17)
        Me.optSearchBoth.Name = "optSearchBoth"
        Me.optSearchBoth.Size = New System.Drawing.Size(47, 17)
        Me.optSearchBoth.TabIndex = 2
        Me.optSearchBoth.TabStop = True
        Me.optSearchBoth.Tag = "Alteration"
        Me.optSearchBoth.Text = "Both"
        Me.optSearchBoth.UseVisualStyleBackColor = True
        '
        'optSearchAlteration
        '
        Me.optSearchAlteration.AutoSize = True
        Me.optSearchAlteration.Location = New System.Drawing.Point(98, 17)
        Me.optSearchAlteration.Name = "optSearchAlteration"
        Me.optSearchAlteration.Size = New System.Drawing.Size(69, 17)
        Me.optSearchAlteration.TabIndex = 1
        Me.optSearchAlteration.TabStop = True
        Me.optSearchAlteration.Tag = "Alteration"
        Me.optSearchAlteration.Text = "Alteration"
        Me.optSearchAlteration.UseVisualStyleBackColor = True
        '
        'optSearchNewOrder
        '
        Me.optSearchNewOrder.AutoSize = True
        Me.optSearchNewOrder.Location = New System.Drawing.Point(7, 18)
        Me.optSearchNewOrder.Name = "optSearchNewOrder"
        Me.optSearchNewOrder.Size = New System.Drawing.Size(76, 17)
        Me.optSearchNewOrder.TabIndex = 0
        Me.optSearchNewOrder.TabStop = True
        Me.optSearchNewOrder.Tag = "Alteration"
        Me.optSearchNewOrder.Text = "New Order"
        Me.optSearchNewOrder.UseVisualStyleBackColor = True
        '
        'grpRefRange
        '
        Me.grpRefRange.Controls.Add(Me.Label12)
        Me.grpRefRange.Controls.Add(Me.txtRange2)
        Me.grpRefRange.Controls.Add(Me.txtRange1)
        Me.grpRefRange.Location = New System.Drawing.Point(6, 83)
        Me.grpRefRange.Name = "grpRefRange"
        Me.grpRefRange.Size = New System.Drawing.Size(260, 41)
        Me.grpRefRange.TabIndex = 2
        Me.grpRefRange.TabStop = False
        Me.grpRefRange.Text = "Ref.# Range"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(124, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(10, 15)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "-"
        '
        'txtRange2
        '
        Me.txtRange2.Location = New System.Drawing.Point(134, 16)
        Me.txtRange2.MaxLength = 15
        Me.txtRange2.Name = "txtRange2"
        Me.txtRange2.Size = New System.Drawing.Size(113, 20)
        Me.txtRange2.TabIndex = 2
        Me.txtRange2.Tag = "IsRequired"
        '
        'txtRange1
        '
        Me.txtRange1.Location = New System.Drawing.Point(9, 16)
        Me.txtRange1.MaxLength = 15
        Me.txtRange1.Name = "txtRange1"
        Me.txtRange1.Size = New System.Drawing.Size(113, 20)
        Me.txtRange1.TabIndex = 0
        Me.txtRange1.Tag = "IsRequired"
        '
        'grpSearchDates
        '
        Me.grpSearchDates.Controls.Add(Me.optSearchAllDates)
        Me.grpSearchDates.Controls.Add(Me.optTryDates)
        Me.grpSearchDates.Controls.Add(Me.optSearchOrderDates)
        Me.grpSearchDates.Controls.Add(Me.optDeliveryDates)
        Me.grpSearchDates.Controls.Add(Me.dtpSearchStartDate)
        Me.grpSearchDates.Controls.Add(Me.dtpSearchEndDate)
        Me.grpSearchDates.Location = New System.Drawing.Point(6, 126)
        Me.grpSearchDates.Name = "grpSearchDates"
        Me.grpSearchDates.Size = New System.Drawing.Size(522, 42)
        Me.grpSearchDates.TabIndex = 4
        Me.grpSearchDates.TabStop = False
        Me.grpSearchDates.Text = "Date Range"
        '
        'optSearchAllDates
        '
        Me.optSearchAllDates.AutoSize = True
        Me.optSearchAllDates.Location = New System.Drawing.Point(236, 19)
        Me.optSearchAllDates.Name = "optSearchAllDates"
        Me.optSearchAllDates.Size = New System.Drawing.Size(36, 17)
        Me.optSearchAllDates.TabIndex = 2
        Me.optSearchAllDates.TabStop = True
        Me.optSearchAllDates.Tag = "Alteration"
        Me.optSearchAllDates.Text = "All"
        Me.optSearchAllDates.UseVisualStyleBackColor = True
        '
        'optTryDates
        '
        Me.optTryDates.AutoSize = True
        Me.optTryDates.Location = New System.Drawing.Point(358, 19)
        Me.optTryDates.Name = "optTryDates"
        Me.optTryDates.Size = New System.Drawing.Size(40, 17)
        Me.optTryDates.TabIndex = 4
        Me.optTryDates.TabStop = True
        Me.optTryDates.Tag = "Alteration"
        Me.optTryDates.Text = "Try"
        Me.optTryDates.UseVisualStyleBackColor = True
        '
        'optSearchOrderDates
        '
        Me.optSearchOrderDates.AutoSize = True
        Me.optSearchOrderDates.Location = New System.Drawing.Point(287, 19)
        Me.optSearchOrderDates.Name = "optSearchOrderDates"
        Me.optSearchOrderDates.Size = New System.Drawing.Size(51, 17)
        Me.optSearchOrderDates.TabIndex = 3
        Me.optSearchOrderDates.TabStop = True
        Me.optSearchOrderDates.Tag = "Alteration"
        Me.optSearchOrderDates.Text = "Order"
        Me.optSearchOrderDates.UseVisualStyleBackColor = True
        '
        'optDeliveryDates
        '
        Me.optDeliveryDates.AutoSize = True
        Me.optDeliveryDates.Location = New System.Drawing.Point(426, 18)
        Me.optDeliveryDates.Name = "optDeliveryDates"
        Me.optDeliveryDates.Size = New System.Drawing.Size(63, 17)
        Me.optDeliveryDates.TabIndex = 5
        Me.optDeliveryDates.TabStop = True
        Me.optDeliveryDates.Tag = "Alteration"
        Me.optDeliveryDates.Text = "Delivery"
        Me.optDeliveryDates.UseVisualStyleBackColor = True
        '
        'dtpSearchStartDate
        '
        Me.dtpSearchStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpSearchStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSearchStartDate.Location = New System.Drawing.Point(34, 16)
        Me.dtpSearchStartDate.Name = "dtpSearchStartDate"
        Me.dtpSearchStartDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpSearchStartDate.TabIndex = 0
        '
        'dtpSearchEndDate
        '
        Me.dtpSearchEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpSearchEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSearchEndDate.Location = New System.Drawing.Point(124, 16)
        Me.dtpSearchEndDate.Name = "dtpSearchEndDate"
        Me.dtpSearchEndDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpSearchEndDate.TabIndex = 1
        '
        'grpSeacrhPhoneCustomer
        '
        Me.grpSeacrhPhoneCustomer.Controls.Add(Me.chkShowOpenOrder)
        Me.grpSeacrhPhoneCustomer.Controls.Add(Me.txtSearchCustomer)
        Me.grpSeacrhPhoneCustomer.Controls.Add(Me.txtSearchPhone)
        Me.grpSeacrhPhoneCustomer.Location = New System.Drawing.Point(6, 9)
        Me.grpSeacrhPhoneCustomer.Name = "grpSeacrhPhoneCustomer"
        Me.grpSeacrhPhoneCustomer.Size = New System.Drawing.Size(330, 68)
        Me.grpSeacrhPhoneCustomer.TabIndex = 0
        Me.grpSeacrhPhoneCustomer.TabStop = False
        Me.grpSeacrhPhoneCustomer.Text = "Phone #/Customer Name"
        '
        'chkShowOpenOrder
        '
        Me.chkShowOpenOrder.AutoSize = True
        Me.chkShowOpenOrder.Location = New System.Drawing.Point(10, 45)
        Me.chkShowOpenOrder.Name = "chkShowOpenOrder"
        Me.chkShowOpenOrder.Size = New System.Drawing.Size(222, 17)
        Me.chkShowOpenOrder.TabIndex = 10
        Me.chkShowOpenOrder.Text = "Show All Open Orders With Zero Balance"
        Me.chkShowOpenOrder.UseVisualStyleBackColor = True
        '
        'txtSearchCustomer
        '
        Me.txtSearchCustomer.Location = New System.Drawing.Point(123, 18)
        Me.txtSearchCustomer.MaxLength = 50
        Me.txtSearchCustomer.Name = "txtSearchCustomer"
        Me.txtSearchCustomer.Size = New System.Drawing.Size(204, 20)
        Me.txtSearchCustomer.TabIndex = 1
        Me.txtSearchCustomer.Tag = "IsRequired"
        '
        'txtSearchPhone
        '
        Me.txtSearchPhone.Location = New System.Drawing.Point(9, 18)
        Me.txtSearchPhone.MaxLength = 15
        Me.txtSearchPhone.Name = "txtSearchPhone"
        Me.txtSearchPhone.Size = New System.Drawing.Size(108, 20)
        Me.txtSearchPhone.TabIndex = 0
        Me.txtSearchPhone.Tag = "IsRequired"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(539, 141)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(80, 25)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Tag = "HideText"
        Me.btnSearch.Text = " Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'frmAlteration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabOrderSearch)
        Me.KeyPreview = True
        Me.Name = "frmAlteration"
        Me.Text = "Customer Order & Alteration"
        Me.Panel1.ResumeLayout(False)
        Me.TabOrderSearch.ResumeLayout(False)
        Me.TabPgNewOrderAlteration.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpMultipleMemberSearch.ResumeLayout(False)
        Me.grpMultipleMemberSearch.PerformLayout()
        Me.grpProductSKU.ResumeLayout(False)
        Me.grpProductSKU.PerformLayout()
        Me.grpClosing.ResumeLayout(False)
        Me.grpClosing.PerformLayout()
        Me.grpClosingPaymentMode.ResumeLayout(False)
        Me.grpClosingPaymentMode.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.grpPaymentMode.ResumeLayout(False)
        Me.grpPaymentMode.PerformLayout()
        Me.grdDtlInput.ResumeLayout(False)
        CType(Me.grdDetailEntry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpAlteration.ResumeLayout(False)
        Me.grpAlteration.PerformLayout()
        Me.grpTechDtl.ResumeLayout(False)
        Me.grpTechDtl.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.grpOrderStatus.ResumeLayout(False)
        Me.grpOrderType.ResumeLayout(False)
        Me.grpOrderType.PerformLayout()
        Me.grpRefRange.ResumeLayout(False)
        Me.grpRefRange.PerformLayout()
        Me.grpSearchDates.ResumeLayout(False)
        Me.grpSearchDates.PerformLayout()
        Me.grpSeacrhPhoneCustomer.ResumeLayout(False)
        Me.grpSeacrhPhoneCustomer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
