Partial Class frmPartialSchema
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCreate = New System.Windows.Forms.Button
        Me.grpProducts = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpProductTo = New System.Windows.Forms.DateTimePicker
        Me.dtpProductFrom = New System.Windows.Forms.DateTimePicker
        Me.grpSales = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpSalesTo = New System.Windows.Forms.DateTimePicker
        Me.dtpSalesFrom = New System.Windows.Forms.DateTimePicker
        Me.chkSales = New System.Windows.Forms.CheckBox
        Me.chkPurchase = New System.Windows.Forms.CheckBox
        Me.grpPurchase = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.dtpPurchaseTo = New System.Windows.Forms.DateTimePicker
        Me.dtpPurchaseFrom = New System.Windows.Forms.DateTimePicker
        Me.chkPurchaseReturn = New System.Windows.Forms.CheckBox
        Me.grpPurchaseReturn = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.dtpPurchaseReturnTo = New System.Windows.Forms.DateTimePicker
        Me.dtpPurchaseReturnFrom = New System.Windows.Forms.DateTimePicker
        Me.chkPurchaseOrders = New System.Windows.Forms.CheckBox
        Me.grpPurchaseOrder = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.dtpPurchaseOrderTo = New System.Windows.Forms.DateTimePicker
        Me.dtpPurchaseOrderFrom = New System.Windows.Forms.DateTimePicker
        Me.chkPhysicalAudit = New System.Windows.Forms.CheckBox
        Me.grpAudit = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.dtpAuditTo = New System.Windows.Forms.DateTimePicker
        Me.dtpAuditFrom = New System.Windows.Forms.DateTimePicker
        Me.chkCustomerOrder = New System.Windows.Forms.CheckBox
        Me.grpCustomerOrder = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.dtpCustomerOrderTo = New System.Windows.Forms.DateTimePicker
        Me.dtpCustomerOrderFrom = New System.Windows.Forms.DateTimePicker
        Me.chkCustomerClaims = New System.Windows.Forms.CheckBox
        Me.grpCustomerClaims = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.dtpClaimTo = New System.Windows.Forms.DateTimePicker
        Me.dtpClaimFrom = New System.Windows.Forms.DateTimePicker
        Me.chkStr = New System.Windows.Forms.CheckBox
        Me.grpStr = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.dtpStrTo = New System.Windows.Forms.DateTimePicker
        Me.dtpStrFrom = New System.Windows.Forms.DateTimePicker
        Me.chkDiscount = New System.Windows.Forms.CheckBox
        Me.grpDiscount = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.dtpDiscountTo = New System.Windows.Forms.DateTimePicker
        Me.dtpDiscountFrom = New System.Windows.Forms.DateTimePicker
        Me.chkShopClosing = New System.Windows.Forms.CheckBox
        Me.grpShopClosing = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.dtpShopClosingTo = New System.Windows.Forms.DateTimePicker
        Me.dtpShopClosingFrom = New System.Windows.Forms.DateTimePicker
        Me.chkSQLLog = New System.Windows.Forms.CheckBox
        Me.grpSQLLog = New System.Windows.Forms.GroupBox
        Me.txtSQLLog = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.chkGL = New System.Windows.Forms.CheckBox
        Me.grpGL = New System.Windows.Forms.GroupBox
        Me.chkGLSQLLog = New System.Windows.Forms.CheckBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.dtpGLLogDateTo = New System.Windows.Forms.DateTimePicker
        Me.dtpGLLogFrom = New System.Windows.Forms.DateTimePicker
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.dtpVoucherDateTo = New System.Windows.Forms.DateTimePicker
        Me.dtpVoucherDateFrom = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.chkAccountingTransaction = New System.Windows.Forms.CheckBox
        Me.grpAccountingTransaction = New System.Windows.Forms.GroupBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.dtpAccountingTo = New System.Windows.Forms.DateTimePicker
        Me.dtpAccountingFrom = New System.Windows.Forms.DateTimePicker
        Me.chkAdvanceOrder = New System.Windows.Forms.CheckBox
        Me.grpAdvanceOrder = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.dtpAdvanceOrderTo = New System.Windows.Forms.DateTimePicker
        Me.dtpAdvanceOrderFrom = New System.Windows.Forms.DateTimePicker
        Me.grpDispatchOrder = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.dtpDispatchTo = New System.Windows.Forms.DateTimePicker
        Me.dtpDispatchFrom = New System.Windows.Forms.DateTimePicker
        Me.chkDispatchOrder = New System.Windows.Forms.CheckBox
        Me.grpWarehouseTransfer = New System.Windows.Forms.GroupBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.dtpWarehouseTo = New System.Windows.Forms.DateTimePicker
        Me.dtpWarehouseFrom = New System.Windows.Forms.DateTimePicker
        Me.chkWarehouseTransfer = New System.Windows.Forms.CheckBox
        Me.grpShopStockAudit = New System.Windows.Forms.GroupBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.dtpShopAuditTo = New System.Windows.Forms.DateTimePicker
        Me.dtpShopAuditFrom = New System.Windows.Forms.DateTimePicker
        Me.chkShopStockAudit = New System.Windows.Forms.CheckBox
        Me.lstShops = New Zenbevel.uiListControl
        Me.grpProducts.SuspendLayout()
        Me.grpSales.SuspendLayout()
        Me.grpPurchase.SuspendLayout()
        Me.grpPurchaseReturn.SuspendLayout()
        Me.grpPurchaseOrder.SuspendLayout()
        Me.grpAudit.SuspendLayout()
        Me.grpCustomerOrder.SuspendLayout()
        Me.grpCustomerClaims.SuspendLayout()
        Me.grpStr.SuspendLayout()
        Me.grpDiscount.SuspendLayout()
        Me.grpShopClosing.SuspendLayout()
        Me.grpSQLLog.SuspendLayout()
        Me.grpGL.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpAccountingTransaction.SuspendLayout()
        Me.grpAdvanceOrder.SuspendLayout()
        Me.grpDispatchOrder.SuspendLayout()
        Me.grpWarehouseTransfer.SuspendLayout()
        Me.grpShopStockAudit.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(780, 508)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(208, 41)
        Me.btnCreate.TabIndex = 0
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'grpProducts
        '
        Me.grpProducts.Controls.Add(Me.Label2)
        Me.grpProducts.Controls.Add(Me.Label1)
        Me.grpProducts.Controls.Add(Me.dtpProductTo)
        Me.grpProducts.Controls.Add(Me.dtpProductFrom)
        Me.grpProducts.Location = New System.Drawing.Point(12, 12)
        Me.grpProducts.Name = "grpProducts"
        Me.grpProducts.Size = New System.Drawing.Size(250, 63)
        Me.grpProducts.TabIndex = 1
        Me.grpProducts.TabStop = False
        Me.grpProducts.Text = "Products"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(119, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "_"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Creation Date"
        '
        'dtpProductTo
        '
        Me.dtpProductTo.Checked = False
        Me.dtpProductTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpProductTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpProductTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpProductTo.Name = "dtpProductTo"
        Me.dtpProductTo.ShowCheckBox = True
        Me.dtpProductTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpProductTo.TabIndex = 0
        '
        'dtpProductFrom
        '
        Me.dtpProductFrom.Checked = False
        Me.dtpProductFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpProductFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpProductFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpProductFrom.Name = "dtpProductFrom"
        Me.dtpProductFrom.ShowCheckBox = True
        Me.dtpProductFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpProductFrom.TabIndex = 0
        '
        'grpSales
        '
        Me.grpSales.Controls.Add(Me.Label3)
        Me.grpSales.Controls.Add(Me.Label4)
        Me.grpSales.Controls.Add(Me.dtpSalesTo)
        Me.grpSales.Controls.Add(Me.dtpSalesFrom)
        Me.grpSales.Enabled = False
        Me.grpSales.Location = New System.Drawing.Point(268, 12)
        Me.grpSales.Name = "grpSales"
        Me.grpSales.Size = New System.Drawing.Size(250, 63)
        Me.grpSales.TabIndex = 3
        Me.grpSales.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(119, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "_"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Sale Date"
        '
        'dtpSalesTo
        '
        Me.dtpSalesTo.Checked = False
        Me.dtpSalesTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpSalesTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSalesTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpSalesTo.Name = "dtpSalesTo"
        Me.dtpSalesTo.ShowCheckBox = True
        Me.dtpSalesTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpSalesTo.TabIndex = 0
        '
        'dtpSalesFrom
        '
        Me.dtpSalesFrom.Checked = False
        Me.dtpSalesFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpSalesFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSalesFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpSalesFrom.Name = "dtpSalesFrom"
        Me.dtpSalesFrom.ShowCheckBox = True
        Me.dtpSalesFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpSalesFrom.TabIndex = 0
        '
        'chkSales
        '
        Me.chkSales.AutoSize = True
        Me.chkSales.Location = New System.Drawing.Point(275, 2)
        Me.chkSales.Name = "chkSales"
        Me.chkSales.Size = New System.Drawing.Size(91, 17)
        Me.chkSales.TabIndex = 4
        Me.chkSales.Text = "Sale && Return"
        Me.chkSales.UseVisualStyleBackColor = True
        '
        'chkPurchase
        '
        Me.chkPurchase.AutoSize = True
        Me.chkPurchase.Location = New System.Drawing.Point(19, 81)
        Me.chkPurchase.Name = "chkPurchase"
        Me.chkPurchase.Size = New System.Drawing.Size(71, 17)
        Me.chkPurchase.TabIndex = 6
        Me.chkPurchase.Text = "Purchase"
        Me.chkPurchase.UseVisualStyleBackColor = True
        '
        'grpPurchase
        '
        Me.grpPurchase.Controls.Add(Me.Label5)
        Me.grpPurchase.Controls.Add(Me.Label6)
        Me.grpPurchase.Controls.Add(Me.dtpPurchaseTo)
        Me.grpPurchase.Controls.Add(Me.dtpPurchaseFrom)
        Me.grpPurchase.Enabled = False
        Me.grpPurchase.Location = New System.Drawing.Point(12, 91)
        Me.grpPurchase.Name = "grpPurchase"
        Me.grpPurchase.Size = New System.Drawing.Size(250, 63)
        Me.grpPurchase.TabIndex = 5
        Me.grpPurchase.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(119, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "_"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Purchase Date"
        '
        'dtpPurchaseTo
        '
        Me.dtpPurchaseTo.Checked = False
        Me.dtpPurchaseTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPurchaseTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchaseTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpPurchaseTo.Name = "dtpPurchaseTo"
        Me.dtpPurchaseTo.ShowCheckBox = True
        Me.dtpPurchaseTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpPurchaseTo.TabIndex = 0
        '
        'dtpPurchaseFrom
        '
        Me.dtpPurchaseFrom.Checked = False
        Me.dtpPurchaseFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPurchaseFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchaseFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpPurchaseFrom.Name = "dtpPurchaseFrom"
        Me.dtpPurchaseFrom.ShowCheckBox = True
        Me.dtpPurchaseFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpPurchaseFrom.TabIndex = 0
        '
        'chkPurchaseReturn
        '
        Me.chkPurchaseReturn.AutoSize = True
        Me.chkPurchaseReturn.Location = New System.Drawing.Point(278, 81)
        Me.chkPurchaseReturn.Name = "chkPurchaseReturn"
        Me.chkPurchaseReturn.Size = New System.Drawing.Size(106, 17)
        Me.chkPurchaseReturn.TabIndex = 8
        Me.chkPurchaseReturn.Text = "Purchase Return"
        Me.chkPurchaseReturn.UseVisualStyleBackColor = True
        '
        'grpPurchaseReturn
        '
        Me.grpPurchaseReturn.Controls.Add(Me.Label7)
        Me.grpPurchaseReturn.Controls.Add(Me.Label8)
        Me.grpPurchaseReturn.Controls.Add(Me.dtpPurchaseReturnTo)
        Me.grpPurchaseReturn.Controls.Add(Me.dtpPurchaseReturnFrom)
        Me.grpPurchaseReturn.Enabled = False
        Me.grpPurchaseReturn.Location = New System.Drawing.Point(271, 91)
        Me.grpPurchaseReturn.Name = "grpPurchaseReturn"
        Me.grpPurchaseReturn.Size = New System.Drawing.Size(247, 63)
        Me.grpPurchaseReturn.TabIndex = 7
        Me.grpPurchaseReturn.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(119, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "_"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Return Date"
        '
        'dtpPurchaseReturnTo
        '
        Me.dtpPurchaseReturnTo.Checked = False
        Me.dtpPurchaseReturnTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPurchaseReturnTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchaseReturnTo.Location = New System.Drawing.Point(133, 31)
        Me.dtpPurchaseReturnTo.Name = "dtpPurchaseReturnTo"
        Me.dtpPurchaseReturnTo.ShowCheckBox = True
        Me.dtpPurchaseReturnTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpPurchaseReturnTo.TabIndex = 0
        '
        'dtpPurchaseReturnFrom
        '
        Me.dtpPurchaseReturnFrom.Checked = False
        Me.dtpPurchaseReturnFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPurchaseReturnFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchaseReturnFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpPurchaseReturnFrom.Name = "dtpPurchaseReturnFrom"
        Me.dtpPurchaseReturnFrom.ShowCheckBox = True
        Me.dtpPurchaseReturnFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpPurchaseReturnFrom.TabIndex = 0
        '
        'chkPurchaseOrders
        '
        Me.chkPurchaseOrders.AutoSize = True
        Me.chkPurchaseOrders.Location = New System.Drawing.Point(19, 160)
        Me.chkPurchaseOrders.Name = "chkPurchaseOrders"
        Me.chkPurchaseOrders.Size = New System.Drawing.Size(105, 17)
        Me.chkPurchaseOrders.TabIndex = 10
        Me.chkPurchaseOrders.Text = "Purchase Orders"
        Me.chkPurchaseOrders.UseVisualStyleBackColor = True
        '
        'grpPurchaseOrder
        '
        Me.grpPurchaseOrder.Controls.Add(Me.Label9)
        Me.grpPurchaseOrder.Controls.Add(Me.Label10)
        Me.grpPurchaseOrder.Controls.Add(Me.dtpPurchaseOrderTo)
        Me.grpPurchaseOrder.Controls.Add(Me.dtpPurchaseOrderFrom)
        Me.grpPurchaseOrder.Enabled = False
        Me.grpPurchaseOrder.Location = New System.Drawing.Point(12, 170)
        Me.grpPurchaseOrder.Name = "grpPurchaseOrder"
        Me.grpPurchaseOrder.Size = New System.Drawing.Size(250, 63)
        Me.grpPurchaseOrder.TabIndex = 9
        Me.grpPurchaseOrder.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(119, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "_"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Purchase Order Date"
        '
        'dtpPurchaseOrderTo
        '
        Me.dtpPurchaseOrderTo.Checked = False
        Me.dtpPurchaseOrderTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPurchaseOrderTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchaseOrderTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpPurchaseOrderTo.Name = "dtpPurchaseOrderTo"
        Me.dtpPurchaseOrderTo.ShowCheckBox = True
        Me.dtpPurchaseOrderTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpPurchaseOrderTo.TabIndex = 0
        '
        'dtpPurchaseOrderFrom
        '
        Me.dtpPurchaseOrderFrom.Checked = False
        Me.dtpPurchaseOrderFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPurchaseOrderFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPurchaseOrderFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpPurchaseOrderFrom.Name = "dtpPurchaseOrderFrom"
        Me.dtpPurchaseOrderFrom.ShowCheckBox = True
        Me.dtpPurchaseOrderFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpPurchaseOrderFrom.TabIndex = 0
        '
        'chkPhysicalAudit
        '
        Me.chkPhysicalAudit.AutoSize = True
        Me.chkPhysicalAudit.Location = New System.Drawing.Point(278, 160)
        Me.chkPhysicalAudit.Name = "chkPhysicalAudit"
        Me.chkPhysicalAudit.Size = New System.Drawing.Size(92, 17)
        Me.chkPhysicalAudit.TabIndex = 12
        Me.chkPhysicalAudit.Text = "Physical Audit"
        Me.chkPhysicalAudit.UseVisualStyleBackColor = True
        '
        'grpAudit
        '
        Me.grpAudit.Controls.Add(Me.Label11)
        Me.grpAudit.Controls.Add(Me.Label12)
        Me.grpAudit.Controls.Add(Me.dtpAuditTo)
        Me.grpAudit.Controls.Add(Me.dtpAuditFrom)
        Me.grpAudit.Enabled = False
        Me.grpAudit.Location = New System.Drawing.Point(271, 170)
        Me.grpAudit.Name = "grpAudit"
        Me.grpAudit.Size = New System.Drawing.Size(247, 63)
        Me.grpAudit.TabIndex = 11
        Me.grpAudit.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(119, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "_"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Physical Audit Date"
        '
        'dtpAuditTo
        '
        Me.dtpAuditTo.Checked = False
        Me.dtpAuditTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpAuditTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAuditTo.Location = New System.Drawing.Point(133, 30)
        Me.dtpAuditTo.Name = "dtpAuditTo"
        Me.dtpAuditTo.ShowCheckBox = True
        Me.dtpAuditTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpAuditTo.TabIndex = 0
        '
        'dtpAuditFrom
        '
        Me.dtpAuditFrom.Checked = False
        Me.dtpAuditFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpAuditFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAuditFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpAuditFrom.Name = "dtpAuditFrom"
        Me.dtpAuditFrom.ShowCheckBox = True
        Me.dtpAuditFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpAuditFrom.TabIndex = 0
        '
        'chkCustomerOrder
        '
        Me.chkCustomerOrder.AutoSize = True
        Me.chkCustomerOrder.Location = New System.Drawing.Point(278, 239)
        Me.chkCustomerOrder.Name = "chkCustomerOrder"
        Me.chkCustomerOrder.Size = New System.Drawing.Size(155, 17)
        Me.chkCustomerOrder.TabIndex = 16
        Me.chkCustomerOrder.Text = "Customer Order && Alteration"
        Me.chkCustomerOrder.UseVisualStyleBackColor = True
        '
        'grpCustomerOrder
        '
        Me.grpCustomerOrder.Controls.Add(Me.Label13)
        Me.grpCustomerOrder.Controls.Add(Me.Label14)
        Me.grpCustomerOrder.Controls.Add(Me.dtpCustomerOrderTo)
        Me.grpCustomerOrder.Controls.Add(Me.dtpCustomerOrderFrom)
        Me.grpCustomerOrder.Enabled = False
        Me.grpCustomerOrder.Location = New System.Drawing.Point(271, 249)
        Me.grpCustomerOrder.Name = "grpCustomerOrder"
        Me.grpCustomerOrder.Size = New System.Drawing.Size(247, 63)
        Me.grpCustomerOrder.TabIndex = 15
        Me.grpCustomerOrder.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(119, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "_"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Order/Alteration Date"
        '
        'dtpCustomerOrderTo
        '
        Me.dtpCustomerOrderTo.Checked = False
        Me.dtpCustomerOrderTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpCustomerOrderTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCustomerOrderTo.Location = New System.Drawing.Point(133, 31)
        Me.dtpCustomerOrderTo.Name = "dtpCustomerOrderTo"
        Me.dtpCustomerOrderTo.ShowCheckBox = True
        Me.dtpCustomerOrderTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpCustomerOrderTo.TabIndex = 0
        '
        'dtpCustomerOrderFrom
        '
        Me.dtpCustomerOrderFrom.Checked = False
        Me.dtpCustomerOrderFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpCustomerOrderFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCustomerOrderFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpCustomerOrderFrom.Name = "dtpCustomerOrderFrom"
        Me.dtpCustomerOrderFrom.ShowCheckBox = True
        Me.dtpCustomerOrderFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpCustomerOrderFrom.TabIndex = 0
        '
        'chkCustomerClaims
        '
        Me.chkCustomerClaims.AutoSize = True
        Me.chkCustomerClaims.Location = New System.Drawing.Point(19, 239)
        Me.chkCustomerClaims.Name = "chkCustomerClaims"
        Me.chkCustomerClaims.Size = New System.Drawing.Size(103, 17)
        Me.chkCustomerClaims.TabIndex = 14
        Me.chkCustomerClaims.Text = "Customer Claims"
        Me.chkCustomerClaims.UseVisualStyleBackColor = True
        '
        'grpCustomerClaims
        '
        Me.grpCustomerClaims.Controls.Add(Me.Label15)
        Me.grpCustomerClaims.Controls.Add(Me.Label16)
        Me.grpCustomerClaims.Controls.Add(Me.dtpClaimTo)
        Me.grpCustomerClaims.Controls.Add(Me.dtpClaimFrom)
        Me.grpCustomerClaims.Enabled = False
        Me.grpCustomerClaims.Location = New System.Drawing.Point(12, 249)
        Me.grpCustomerClaims.Name = "grpCustomerClaims"
        Me.grpCustomerClaims.Size = New System.Drawing.Size(250, 63)
        Me.grpCustomerClaims.TabIndex = 13
        Me.grpCustomerClaims.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(119, 30)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "_"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(105, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Customer Claim Date"
        '
        'dtpClaimTo
        '
        Me.dtpClaimTo.Checked = False
        Me.dtpClaimTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpClaimTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpClaimTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpClaimTo.Name = "dtpClaimTo"
        Me.dtpClaimTo.ShowCheckBox = True
        Me.dtpClaimTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpClaimTo.TabIndex = 0
        '
        'dtpClaimFrom
        '
        Me.dtpClaimFrom.Checked = False
        Me.dtpClaimFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpClaimFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpClaimFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpClaimFrom.Name = "dtpClaimFrom"
        Me.dtpClaimFrom.ShowCheckBox = True
        Me.dtpClaimFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpClaimFrom.TabIndex = 0
        '
        'chkStr
        '
        Me.chkStr.AutoSize = True
        Me.chkStr.Location = New System.Drawing.Point(278, 318)
        Me.chkStr.Name = "chkStr"
        Me.chkStr.Size = New System.Drawing.Size(48, 17)
        Me.chkStr.TabIndex = 20
        Me.chkStr.Text = "STR"
        Me.chkStr.UseVisualStyleBackColor = True
        '
        'grpStr
        '
        Me.grpStr.Controls.Add(Me.Label17)
        Me.grpStr.Controls.Add(Me.Label18)
        Me.grpStr.Controls.Add(Me.dtpStrTo)
        Me.grpStr.Controls.Add(Me.dtpStrFrom)
        Me.grpStr.Enabled = False
        Me.grpStr.Location = New System.Drawing.Point(271, 328)
        Me.grpStr.Name = "grpStr"
        Me.grpStr.Size = New System.Drawing.Size(247, 63)
        Me.grpStr.TabIndex = 19
        Me.grpStr.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(119, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(13, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "_"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "STR Date"
        '
        'dtpStrTo
        '
        Me.dtpStrTo.Checked = False
        Me.dtpStrTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpStrTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStrTo.Location = New System.Drawing.Point(133, 30)
        Me.dtpStrTo.Name = "dtpStrTo"
        Me.dtpStrTo.ShowCheckBox = True
        Me.dtpStrTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpStrTo.TabIndex = 0
        '
        'dtpStrFrom
        '
        Me.dtpStrFrom.Checked = False
        Me.dtpStrFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpStrFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStrFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpStrFrom.Name = "dtpStrFrom"
        Me.dtpStrFrom.ShowCheckBox = True
        Me.dtpStrFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpStrFrom.TabIndex = 0
        '
        'chkDiscount
        '
        Me.chkDiscount.AutoSize = True
        Me.chkDiscount.Location = New System.Drawing.Point(19, 318)
        Me.chkDiscount.Name = "chkDiscount"
        Me.chkDiscount.Size = New System.Drawing.Size(68, 17)
        Me.chkDiscount.TabIndex = 18
        Me.chkDiscount.Text = "Discount"
        Me.chkDiscount.UseVisualStyleBackColor = True
        '
        'grpDiscount
        '
        Me.grpDiscount.Controls.Add(Me.Label19)
        Me.grpDiscount.Controls.Add(Me.Label20)
        Me.grpDiscount.Controls.Add(Me.dtpDiscountTo)
        Me.grpDiscount.Controls.Add(Me.dtpDiscountFrom)
        Me.grpDiscount.Enabled = False
        Me.grpDiscount.Location = New System.Drawing.Point(12, 328)
        Me.grpDiscount.Name = "grpDiscount"
        Me.grpDiscount.Size = New System.Drawing.Size(250, 63)
        Me.grpDiscount.TabIndex = 17
        Me.grpDiscount.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(119, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "_"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(7, 14)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Discount Date"
        '
        'dtpDiscountTo
        '
        Me.dtpDiscountTo.Checked = False
        Me.dtpDiscountTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDiscountTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDiscountTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpDiscountTo.Name = "dtpDiscountTo"
        Me.dtpDiscountTo.ShowCheckBox = True
        Me.dtpDiscountTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpDiscountTo.TabIndex = 0
        '
        'dtpDiscountFrom
        '
        Me.dtpDiscountFrom.Checked = False
        Me.dtpDiscountFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDiscountFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDiscountFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpDiscountFrom.Name = "dtpDiscountFrom"
        Me.dtpDiscountFrom.ShowCheckBox = True
        Me.dtpDiscountFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpDiscountFrom.TabIndex = 0
        '
        'chkShopClosing
        '
        Me.chkShopClosing.AutoSize = True
        Me.chkShopClosing.Location = New System.Drawing.Point(278, 397)
        Me.chkShopClosing.Name = "chkShopClosing"
        Me.chkShopClosing.Size = New System.Drawing.Size(88, 17)
        Me.chkShopClosing.TabIndex = 25
        Me.chkShopClosing.Text = "Shop Closing"
        Me.chkShopClosing.UseVisualStyleBackColor = True
        '
        'grpShopClosing
        '
        Me.grpShopClosing.Controls.Add(Me.Label21)
        Me.grpShopClosing.Controls.Add(Me.Label22)
        Me.grpShopClosing.Controls.Add(Me.dtpShopClosingTo)
        Me.grpShopClosing.Controls.Add(Me.dtpShopClosingFrom)
        Me.grpShopClosing.Enabled = False
        Me.grpShopClosing.Location = New System.Drawing.Point(271, 407)
        Me.grpShopClosing.Name = "grpShopClosing"
        Me.grpShopClosing.Size = New System.Drawing.Size(250, 63)
        Me.grpShopClosing.TabIndex = 24
        Me.grpShopClosing.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(119, 30)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(13, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "_"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 14)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Shop Closing Date"
        '
        'dtpShopClosingTo
        '
        Me.dtpShopClosingTo.Checked = False
        Me.dtpShopClosingTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpShopClosingTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpShopClosingTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpShopClosingTo.Name = "dtpShopClosingTo"
        Me.dtpShopClosingTo.ShowCheckBox = True
        Me.dtpShopClosingTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpShopClosingTo.TabIndex = 0
        '
        'dtpShopClosingFrom
        '
        Me.dtpShopClosingFrom.Checked = False
        Me.dtpShopClosingFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpShopClosingFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpShopClosingFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpShopClosingFrom.Name = "dtpShopClosingFrom"
        Me.dtpShopClosingFrom.ShowCheckBox = True
        Me.dtpShopClosingFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpShopClosingFrom.TabIndex = 0
        '
        'chkSQLLog
        '
        Me.chkSQLLog.AutoSize = True
        Me.chkSQLLog.Location = New System.Drawing.Point(19, 397)
        Me.chkSQLLog.Name = "chkSQLLog"
        Me.chkSQLLog.Size = New System.Drawing.Size(68, 17)
        Me.chkSQLLog.TabIndex = 23
        Me.chkSQLLog.Text = "SQL Log"
        Me.chkSQLLog.UseVisualStyleBackColor = True
        '
        'grpSQLLog
        '
        Me.grpSQLLog.Controls.Add(Me.txtSQLLog)
        Me.grpSQLLog.Controls.Add(Me.Label24)
        Me.grpSQLLog.Enabled = False
        Me.grpSQLLog.Location = New System.Drawing.Point(12, 407)
        Me.grpSQLLog.Name = "grpSQLLog"
        Me.grpSQLLog.Size = New System.Drawing.Size(250, 63)
        Me.grpSQLLog.TabIndex = 22
        Me.grpSQLLog.TabStop = False
        '
        'txtSQLLog
        '
        Me.txtSQLLog.Location = New System.Drawing.Point(75, 32)
        Me.txtSQLLog.Name = "txtSQLLog"
        Me.txtSQLLog.Size = New System.Drawing.Size(100, 20)
        Me.txtSQLLog.TabIndex = 2
        Me.txtSQLLog.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(118, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "No of latest transacions"
        '
        'chkGL
        '
        Me.chkGL.AutoSize = True
        Me.chkGL.Location = New System.Drawing.Point(19, 476)
        Me.chkGL.Name = "chkGL"
        Me.chkGL.Size = New System.Drawing.Size(40, 17)
        Me.chkGL.TabIndex = 27
        Me.chkGL.Text = "GL"
        Me.chkGL.UseVisualStyleBackColor = True
        '
        'grpGL
        '
        Me.grpGL.Controls.Add(Me.chkGLSQLLog)
        Me.grpGL.Controls.Add(Me.Label28)
        Me.grpGL.Controls.Add(Me.dtpGLLogDateTo)
        Me.grpGL.Controls.Add(Me.dtpGLLogFrom)
        Me.grpGL.Controls.Add(Me.Label25)
        Me.grpGL.Controls.Add(Me.Label26)
        Me.grpGL.Controls.Add(Me.dtpVoucherDateTo)
        Me.grpGL.Controls.Add(Me.dtpVoucherDateFrom)
        Me.grpGL.Enabled = False
        Me.grpGL.Location = New System.Drawing.Point(12, 486)
        Me.grpGL.Name = "grpGL"
        Me.grpGL.Size = New System.Drawing.Size(509, 63)
        Me.grpGL.TabIndex = 26
        Me.grpGL.TabStop = False
        '
        'chkGLSQLLog
        '
        Me.chkGLSQLLog.AutoSize = True
        Me.chkGLSQLLog.Location = New System.Drawing.Point(266, 10)
        Me.chkGLSQLLog.Name = "chkGLSQLLog"
        Me.chkGLSQLLog.Size = New System.Drawing.Size(68, 17)
        Me.chkGLSQLLog.TabIndex = 29
        Me.chkGLSQLLog.Text = "SQL Log"
        Me.chkGLSQLLog.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(378, 27)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(13, 13)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "_"
        '
        'dtpGLLogDateTo
        '
        Me.dtpGLLogDateTo.Checked = False
        Me.dtpGLLogDateTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpGLLogDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpGLLogDateTo.Location = New System.Drawing.Point(395, 30)
        Me.dtpGLLogDateTo.Name = "dtpGLLogDateTo"
        Me.dtpGLLogDateTo.ShowCheckBox = True
        Me.dtpGLLogDateTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpGLLogDateTo.TabIndex = 4
        '
        'dtpGLLogFrom
        '
        Me.dtpGLLogFrom.Checked = False
        Me.dtpGLLogFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpGLLogFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpGLLogFrom.Location = New System.Drawing.Point(266, 30)
        Me.dtpGLLogFrom.Name = "dtpGLLogFrom"
        Me.dtpGLLogFrom.ShowCheckBox = True
        Me.dtpGLLogFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpGLLogFrom.TabIndex = 3
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(119, 30)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(13, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "_"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(7, 14)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(73, 13)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Voucher Date"
        '
        'dtpVoucherDateTo
        '
        Me.dtpVoucherDateTo.Checked = False
        Me.dtpVoucherDateTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpVoucherDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpVoucherDateTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpVoucherDateTo.Name = "dtpVoucherDateTo"
        Me.dtpVoucherDateTo.ShowCheckBox = True
        Me.dtpVoucherDateTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpVoucherDateTo.TabIndex = 0
        '
        'dtpVoucherDateFrom
        '
        Me.dtpVoucherDateFrom.Checked = False
        Me.dtpVoucherDateFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpVoucherDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpVoucherDateFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpVoucherDateFrom.Name = "dtpVoucherDateFrom"
        Me.dtpVoucherDateFrom.ShowCheckBox = True
        Me.dtpVoucherDateFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpVoucherDateFrom.TabIndex = 0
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
        Me.Panel1.Location = New System.Drawing.Point(2, 559)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 28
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
        Me.btnCancel.Enabled = False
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
        Me.btnDelete.Enabled = False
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
        Me.btnUpdate.Enabled = False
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
        Me.btnSave.Enabled = False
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
        Me.btnNew.Enabled = False
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'chkAccountingTransaction
        '
        Me.chkAccountingTransaction.AutoSize = True
        Me.chkAccountingTransaction.Location = New System.Drawing.Point(531, 2)
        Me.chkAccountingTransaction.Name = "chkAccountingTransaction"
        Me.chkAccountingTransaction.Size = New System.Drawing.Size(167, 17)
        Me.chkAccountingTransaction.TabIndex = 6
        Me.chkAccountingTransaction.Text = "Shop Accounting Transaction"
        Me.chkAccountingTransaction.UseVisualStyleBackColor = True
        '
        'grpAccountingTransaction
        '
        Me.grpAccountingTransaction.Controls.Add(Me.Label23)
        Me.grpAccountingTransaction.Controls.Add(Me.Label27)
        Me.grpAccountingTransaction.Controls.Add(Me.dtpAccountingTo)
        Me.grpAccountingTransaction.Controls.Add(Me.dtpAccountingFrom)
        Me.grpAccountingTransaction.Enabled = False
        Me.grpAccountingTransaction.Location = New System.Drawing.Point(524, 12)
        Me.grpAccountingTransaction.Name = "grpAccountingTransaction"
        Me.grpAccountingTransaction.Size = New System.Drawing.Size(250, 63)
        Me.grpAccountingTransaction.TabIndex = 5
        Me.grpAccountingTransaction.TabStop = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(119, 30)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(13, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "_"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(7, 14)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(89, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Transaction Date"
        '
        'dtpAccountingTo
        '
        Me.dtpAccountingTo.Checked = False
        Me.dtpAccountingTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpAccountingTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAccountingTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpAccountingTo.Name = "dtpAccountingTo"
        Me.dtpAccountingTo.ShowCheckBox = True
        Me.dtpAccountingTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpAccountingTo.TabIndex = 0
        '
        'dtpAccountingFrom
        '
        Me.dtpAccountingFrom.Checked = False
        Me.dtpAccountingFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpAccountingFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAccountingFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpAccountingFrom.Name = "dtpAccountingFrom"
        Me.dtpAccountingFrom.ShowCheckBox = True
        Me.dtpAccountingFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpAccountingFrom.TabIndex = 0
        '
        'chkAdvanceOrder
        '
        Me.chkAdvanceOrder.AutoSize = True
        Me.chkAdvanceOrder.Location = New System.Drawing.Point(534, 81)
        Me.chkAdvanceOrder.Name = "chkAdvanceOrder"
        Me.chkAdvanceOrder.Size = New System.Drawing.Size(98, 17)
        Me.chkAdvanceOrder.TabIndex = 30
        Me.chkAdvanceOrder.Text = "Advance Order"
        Me.chkAdvanceOrder.UseVisualStyleBackColor = True
        '
        'grpAdvanceOrder
        '
        Me.grpAdvanceOrder.Controls.Add(Me.Label29)
        Me.grpAdvanceOrder.Controls.Add(Me.Label30)
        Me.grpAdvanceOrder.Controls.Add(Me.dtpAdvanceOrderTo)
        Me.grpAdvanceOrder.Controls.Add(Me.dtpAdvanceOrderFrom)
        Me.grpAdvanceOrder.Enabled = False
        Me.grpAdvanceOrder.Location = New System.Drawing.Point(524, 91)
        Me.grpAdvanceOrder.Name = "grpAdvanceOrder"
        Me.grpAdvanceOrder.Size = New System.Drawing.Size(250, 63)
        Me.grpAdvanceOrder.TabIndex = 29
        Me.grpAdvanceOrder.TabStop = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(119, 30)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(13, 13)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "_"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(7, 14)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(59, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Order Date"
        '
        'dtpAdvanceOrderTo
        '
        Me.dtpAdvanceOrderTo.Checked = False
        Me.dtpAdvanceOrderTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpAdvanceOrderTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAdvanceOrderTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpAdvanceOrderTo.Name = "dtpAdvanceOrderTo"
        Me.dtpAdvanceOrderTo.ShowCheckBox = True
        Me.dtpAdvanceOrderTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpAdvanceOrderTo.TabIndex = 0
        '
        'dtpAdvanceOrderFrom
        '
        Me.dtpAdvanceOrderFrom.Checked = False
        Me.dtpAdvanceOrderFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpAdvanceOrderFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAdvanceOrderFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpAdvanceOrderFrom.Name = "dtpAdvanceOrderFrom"
        Me.dtpAdvanceOrderFrom.ShowCheckBox = True
        Me.dtpAdvanceOrderFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpAdvanceOrderFrom.TabIndex = 0
        '
        'grpDispatchOrder
        '
        Me.grpDispatchOrder.Controls.Add(Me.Label31)
        Me.grpDispatchOrder.Controls.Add(Me.Label32)
        Me.grpDispatchOrder.Controls.Add(Me.dtpDispatchTo)
        Me.grpDispatchOrder.Controls.Add(Me.dtpDispatchFrom)
        Me.grpDispatchOrder.Enabled = False
        Me.grpDispatchOrder.Location = New System.Drawing.Point(524, 170)
        Me.grpDispatchOrder.Name = "grpDispatchOrder"
        Me.grpDispatchOrder.Size = New System.Drawing.Size(250, 63)
        Me.grpDispatchOrder.TabIndex = 29
        Me.grpDispatchOrder.TabStop = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(119, 30)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(13, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "_"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(7, 14)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(75, 13)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Dispatch Date"
        '
        'dtpDispatchTo
        '
        Me.dtpDispatchTo.Checked = False
        Me.dtpDispatchTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDispatchTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDispatchTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpDispatchTo.Name = "dtpDispatchTo"
        Me.dtpDispatchTo.ShowCheckBox = True
        Me.dtpDispatchTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpDispatchTo.TabIndex = 0
        '
        'dtpDispatchFrom
        '
        Me.dtpDispatchFrom.Checked = False
        Me.dtpDispatchFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDispatchFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDispatchFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpDispatchFrom.Name = "dtpDispatchFrom"
        Me.dtpDispatchFrom.ShowCheckBox = True
        Me.dtpDispatchFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpDispatchFrom.TabIndex = 0
        '
        'chkDispatchOrder
        '
        Me.chkDispatchOrder.AutoSize = True
        Me.chkDispatchOrder.Location = New System.Drawing.Point(534, 160)
        Me.chkDispatchOrder.Name = "chkDispatchOrder"
        Me.chkDispatchOrder.Size = New System.Drawing.Size(97, 17)
        Me.chkDispatchOrder.TabIndex = 30
        Me.chkDispatchOrder.Text = "Dispatch Order"
        Me.chkDispatchOrder.UseVisualStyleBackColor = True
        '
        'grpWarehouseTransfer
        '
        Me.grpWarehouseTransfer.Controls.Add(Me.Label33)
        Me.grpWarehouseTransfer.Controls.Add(Me.Label34)
        Me.grpWarehouseTransfer.Controls.Add(Me.dtpWarehouseTo)
        Me.grpWarehouseTransfer.Controls.Add(Me.dtpWarehouseFrom)
        Me.grpWarehouseTransfer.Enabled = False
        Me.grpWarehouseTransfer.Location = New System.Drawing.Point(524, 249)
        Me.grpWarehouseTransfer.Name = "grpWarehouseTransfer"
        Me.grpWarehouseTransfer.Size = New System.Drawing.Size(250, 63)
        Me.grpWarehouseTransfer.TabIndex = 29
        Me.grpWarehouseTransfer.TabStop = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(119, 30)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 2
        Me.Label33.Text = "_"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(7, 14)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 13)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Transfer Date"
        '
        'dtpWarehouseTo
        '
        Me.dtpWarehouseTo.Checked = False
        Me.dtpWarehouseTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpWarehouseTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpWarehouseTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpWarehouseTo.Name = "dtpWarehouseTo"
        Me.dtpWarehouseTo.ShowCheckBox = True
        Me.dtpWarehouseTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpWarehouseTo.TabIndex = 0
        '
        'dtpWarehouseFrom
        '
        Me.dtpWarehouseFrom.Checked = False
        Me.dtpWarehouseFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpWarehouseFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpWarehouseFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpWarehouseFrom.Name = "dtpWarehouseFrom"
        Me.dtpWarehouseFrom.ShowCheckBox = True
        Me.dtpWarehouseFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpWarehouseFrom.TabIndex = 0
        '
        'chkWarehouseTransfer
        '
        Me.chkWarehouseTransfer.AutoSize = True
        Me.chkWarehouseTransfer.Location = New System.Drawing.Point(534, 239)
        Me.chkWarehouseTransfer.Name = "chkWarehouseTransfer"
        Me.chkWarehouseTransfer.Size = New System.Drawing.Size(123, 17)
        Me.chkWarehouseTransfer.TabIndex = 30
        Me.chkWarehouseTransfer.Text = "Warehouse Transfer"
        Me.chkWarehouseTransfer.UseVisualStyleBackColor = True
        '
        'grpShopStockAudit
        '
        Me.grpShopStockAudit.Controls.Add(Me.Label35)
        Me.grpShopStockAudit.Controls.Add(Me.Label36)
        Me.grpShopStockAudit.Controls.Add(Me.dtpShopAuditTo)
        Me.grpShopStockAudit.Controls.Add(Me.dtpShopAuditFrom)
        Me.grpShopStockAudit.Enabled = False
        Me.grpShopStockAudit.Location = New System.Drawing.Point(524, 328)
        Me.grpShopStockAudit.Name = "grpShopStockAudit"
        Me.grpShopStockAudit.Size = New System.Drawing.Size(250, 63)
        Me.grpShopStockAudit.TabIndex = 29
        Me.grpShopStockAudit.TabStop = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(119, 30)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(13, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "_"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(7, 14)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(57, 13)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Audit Date"
        '
        'dtpShopAuditTo
        '
        Me.dtpShopAuditTo.Checked = False
        Me.dtpShopAuditTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpShopAuditTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpShopAuditTo.Location = New System.Drawing.Point(136, 31)
        Me.dtpShopAuditTo.Name = "dtpShopAuditTo"
        Me.dtpShopAuditTo.ShowCheckBox = True
        Me.dtpShopAuditTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpShopAuditTo.TabIndex = 0
        '
        'dtpShopAuditFrom
        '
        Me.dtpShopAuditFrom.Checked = False
        Me.dtpShopAuditFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpShopAuditFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpShopAuditFrom.Location = New System.Drawing.Point(7, 31)
        Me.dtpShopAuditFrom.Name = "dtpShopAuditFrom"
        Me.dtpShopAuditFrom.ShowCheckBox = True
        Me.dtpShopAuditFrom.Size = New System.Drawing.Size(108, 20)
        Me.dtpShopAuditFrom.TabIndex = 0
        '
        'chkShopStockAudit
        '
        Me.chkShopStockAudit.AutoSize = True
        Me.chkShopStockAudit.Location = New System.Drawing.Point(534, 318)
        Me.chkShopStockAudit.Name = "chkShopStockAudit"
        Me.chkShopStockAudit.Size = New System.Drawing.Size(109, 17)
        Me.chkShopStockAudit.TabIndex = 30
        Me.chkShopStockAudit.Text = "Shop Stock Audit"
        Me.chkShopStockAudit.UseVisualStyleBackColor = True
        '
        'lstShops
        '
        Me.lstShops.AddWhichConfiguration = Utility.Utility.EnumProjectForms.Sales_ViewAdjusments
        Me.lstShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShops.BackColor = System.Drawing.Color.Transparent
        Me.lstShops.disableWhenChecked = False
        Me.lstShops.HeadingLabelName = Nothing
        Me.lstShops.HeadingText = "Shops Info"
        Me.lstShops.Location = New System.Drawing.Point(780, 2)
        Me.lstShops.Name = "lstShops"
        Me.lstShops.ShopOwnerID = Nothing
        Me.lstShops.ShowAddNewButton = False
        Me.lstShops.ShowInverse = True
        Me.lstShops.ShowMagnifierButton = False
        Me.lstShops.ShowNoCheck = False
        Me.lstShops.ShowResetAllButton = False
        Me.lstShops.ShowSelectall = True
        Me.lstShops.Size = New System.Drawing.Size(234, 500)
        Me.lstShops.TabIndex = 21
        Me.lstShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'frmPartialSchema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.chkShopStockAudit)
        Me.Controls.Add(Me.chkDispatchOrder)
        Me.Controls.Add(Me.grpShopStockAudit)
        Me.Controls.Add(Me.grpDispatchOrder)
        Me.Controls.Add(Me.chkWarehouseTransfer)
        Me.Controls.Add(Me.chkAdvanceOrder)
        Me.Controls.Add(Me.grpWarehouseTransfer)
        Me.Controls.Add(Me.grpAdvanceOrder)
        Me.Controls.Add(Me.chkAccountingTransaction)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpAccountingTransaction)
        Me.Controls.Add(Me.chkGL)
        Me.Controls.Add(Me.grpGL)
        Me.Controls.Add(Me.chkShopClosing)
        Me.Controls.Add(Me.grpShopClosing)
        Me.Controls.Add(Me.chkSQLLog)
        Me.Controls.Add(Me.grpSQLLog)
        Me.Controls.Add(Me.lstShops)
        Me.Controls.Add(Me.chkStr)
        Me.Controls.Add(Me.grpStr)
        Me.Controls.Add(Me.chkDiscount)
        Me.Controls.Add(Me.grpDiscount)
        Me.Controls.Add(Me.chkCustomerOrder)
        Me.Controls.Add(Me.grpCustomerOrder)
        Me.Controls.Add(Me.chkCustomerClaims)
        Me.Controls.Add(Me.grpCustomerClaims)
        Me.Controls.Add(Me.chkPhysicalAudit)
        Me.Controls.Add(Me.grpAudit)
        Me.Controls.Add(Me.chkPurchaseOrders)
        Me.Controls.Add(Me.grpPurchaseOrder)
        Me.Controls.Add(Me.chkPurchaseReturn)
        Me.Controls.Add(Me.grpPurchaseReturn)
        Me.Controls.Add(Me.chkPurchase)
        Me.Controls.Add(Me.grpPurchase)
        Me.Controls.Add(Me.chkSales)
        Me.Controls.Add(Me.grpSales)
        Me.Controls.Add(Me.grpProducts)
        Me.Controls.Add(Me.btnCreate)
        Me.KeyPreview = True
        Me.Name = "frmPartialSchema"
        Me.Text = "Schema Snapshot"
        Me.grpProducts.ResumeLayout(False)
        Me.grpProducts.PerformLayout()
        Me.grpSales.ResumeLayout(False)
        Me.grpSales.PerformLayout()
        Me.grpPurchase.ResumeLayout(False)
        Me.grpPurchase.PerformLayout()
        Me.grpPurchaseReturn.ResumeLayout(False)
        Me.grpPurchaseReturn.PerformLayout()
        Me.grpPurchaseOrder.ResumeLayout(False)
        Me.grpPurchaseOrder.PerformLayout()
        Me.grpAudit.ResumeLayout(False)
        Me.grpAudit.PerformLayout()
        Me.grpCustomerOrder.ResumeLayout(False)
        Me.grpCustomerOrder.PerformLayout()
        Me.grpCustomerClaims.ResumeLayout(False)
        Me.grpCustomerClaims.PerformLayout()
        Me.grpStr.ResumeLayout(False)
        Me.grpStr.PerformLayout()
        Me.grpDiscount.ResumeLayout(False)
        Me.grpDiscount.PerformLayout()
        Me.grpShopClosing.ResumeLayout(False)
        Me.grpShopClosing.PerformLayout()
        Me.grpSQLLog.ResumeLayout(False)
        Me.grpSQLLog.PerformLayout()
        Me.grpGL.ResumeLayout(False)
        Me.grpGL.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpAccountingTransaction.ResumeLayout(False)
        Me.grpAccountingTransaction.PerformLayout()
        Me.grpAdvanceOrder.ResumeLayout(False)
        Me.grpAdvanceOrder.PerformLayout()
        Me.grpDispatchOrder.ResumeLayout(False)
        Me.grpDispatchOrder.PerformLayout()
        Me.grpWarehouseTransfer.ResumeLayout(False)
        Me.grpWarehouseTransfer.PerformLayout()
        Me.grpShopStockAudit.ResumeLayout(False)
        Me.grpShopStockAudit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
