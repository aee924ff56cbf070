<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvanceOrdering
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabAdvanceOrdering = New System.Windows.Forms.TabControl()
        Me.tabPgSelect = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria()
        Me.btnLoadProduct = New System.Windows.Forms.Button()
        Me.TabPgAdvanceOrdering = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkOrderStatus = New System.Windows.Forms.CheckBox()
        Me.chkProductDetail = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdDtlRecord = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar = New Zenbevel.uiCtrlGridBar()
        Me.gboxProduct = New System.Windows.Forms.GroupBox()
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode()
        Me.chkKeepFocus = New System.Windows.Forms.CheckBox()
        Me.chkHoldProduct = New System.Windows.Forms.CheckBox()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.grpPrint = New System.Windows.Forms.GroupBox()
        Me.btnPrintOrderNew = New System.Windows.Forms.Button()
        Me.btnPrintOrder = New System.Windows.Forms.Button()
        Me.ChkProductPicture = New System.Windows.Forms.CheckBox()
        Me.chkProductPrice = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblOrderNo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.cboCustomer = New System.Windows.Forms.ComboBox()
        Me.dtpDeliveryDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpOrderDate = New System.Windows.Forms.DateTimePicker()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.lblDeliveryDate = New System.Windows.Forms.Label()
        Me.lblOrderDate = New System.Windows.Forms.Label()
        Me.lblRefNo = New System.Windows.Forms.Label()
        Me.tabPgRecord = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecord = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBarRecord = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.chkViewAll = New System.Windows.Forms.CheckBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.cboCustomerRecord = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpAllDates = New System.Windows.Forms.GroupBox()
        Me.chkAllDates = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpFirst = New System.Windows.Forms.DateTimePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UiCtrlScreenLock = New Zenbevel.uiCtrlScreenLock()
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
        Me.TabAdvanceOrdering.SuspendLayout()
        Me.tabPgSelect.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPgAdvanceOrdering.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdDtlRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxProduct.SuspendLayout()
        Me.grpPrint.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabPgRecord.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.grdAllRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.grpAllDates.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabAdvanceOrdering
        '
        Me.TabAdvanceOrdering.Controls.Add(Me.tabPgSelect)
        Me.TabAdvanceOrdering.Controls.Add(Me.TabPgAdvanceOrdering)
        Me.TabAdvanceOrdering.Controls.Add(Me.tabPgRecord)
        Me.TabAdvanceOrdering.Location = New System.Drawing.Point(0, 0)
        Me.TabAdvanceOrdering.Margin = New System.Windows.Forms.Padding(0)
        Me.TabAdvanceOrdering.Name = "TabAdvanceOrdering"
        Me.TabAdvanceOrdering.Padding = New System.Drawing.Point(0, 0)
        Me.TabAdvanceOrdering.SelectedIndex = 0
        Me.TabAdvanceOrdering.Size = New System.Drawing.Size(1028, 548)
        Me.TabAdvanceOrdering.TabIndex = 0
        '
        'tabPgSelect
        '
        Me.tabPgSelect.Controls.Add(Me.GroupBox5)
        Me.tabPgSelect.Controls.Add(Me.btnLoadProduct)
        Me.tabPgSelect.Location = New System.Drawing.Point(4, 22)
        Me.tabPgSelect.Name = "tabPgSelect"
        Me.tabPgSelect.Size = New System.Drawing.Size(1020, 522)
        Me.tabPgSelect.TabIndex = 2
        Me.tabPgSelect.Text = "Criteria"
        Me.tabPgSelect.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(1009, 470)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(7, 18)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(944, 446)
        Me.ctrlProductSelection.TabIndex = 9
        Me.ctrlProductSelection.WhereString = " "
        '
        'btnLoadProduct
        '
        Me.btnLoadProduct.Location = New System.Drawing.Point(858, 478)
        Me.btnLoadProduct.Name = "btnLoadProduct"
        Me.btnLoadProduct.Size = New System.Drawing.Size(154, 41)
        Me.btnLoadProduct.TabIndex = 7
        Me.btnLoadProduct.Tag = ""
        Me.btnLoadProduct.Text = "Load Product >>>>"
        Me.btnLoadProduct.UseVisualStyleBackColor = True
        '
        'TabPgAdvanceOrdering
        '
        Me.TabPgAdvanceOrdering.Controls.Add(Me.GroupBox3)
        Me.TabPgAdvanceOrdering.Controls.Add(Me.GroupBox2)
        Me.TabPgAdvanceOrdering.Controls.Add(Me.gboxProduct)
        Me.TabPgAdvanceOrdering.Controls.Add(Me.grpPrint)
        Me.TabPgAdvanceOrdering.Controls.Add(Me.GroupBox4)
        Me.TabPgAdvanceOrdering.Controls.Add(Me.GroupBox1)
        Me.TabPgAdvanceOrdering.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAdvanceOrdering.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgAdvanceOrdering.Name = "TabPgAdvanceOrdering"
        Me.TabPgAdvanceOrdering.Size = New System.Drawing.Size(1020, 522)
        Me.TabPgAdvanceOrdering.TabIndex = 0
        Me.TabPgAdvanceOrdering.Text = "Advance Ordering"
        Me.TabPgAdvanceOrdering.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkOrderStatus)
        Me.GroupBox3.Controls.Add(Me.chkProductDetail)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(854, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 75)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'chkOrderStatus
        '
        Me.chkOrderStatus.Location = New System.Drawing.Point(6, 45)
        Me.chkOrderStatus.Name = "chkOrderStatus"
        Me.chkOrderStatus.Size = New System.Drawing.Size(141, 18)
        Me.chkOrderStatus.TabIndex = 1
        Me.chkOrderStatus.Text = "Close Order Status"
        Me.chkOrderStatus.UseVisualStyleBackColor = True
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(6, 22)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(142, 17)
        Me.chkProductDetail.TabIndex = 0
        Me.chkProductDetail.Text = "Show Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdDtlRecord)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(12, 181)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 333)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'grdDtlRecord
        '
        Me.grdDtlRecord.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDtlRecord.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdDtlRecord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDtlRecord.GroupByBoxVisible = False
        Me.grdDtlRecord.Location = New System.Drawing.Point(8, 41)
        Me.grdDtlRecord.Name = "grdDtlRecord"
        Me.grdDtlRecord.Size = New System.Drawing.Size(982, 267)
        Me.grdDtlRecord.TabIndex = 1
        Me.grdDtlRecord.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'UiCtrlGridBar
        '
        Me.UiCtrlGridBar.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar.MyGrid = Me.grdDtlRecord
        Me.UiCtrlGridBar.Name = "UiCtrlGridBar"
        Me.UiCtrlGridBar.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar.TabIndex = 0
        Me.UiCtrlGridBar.TabStop = False
        '
        'gboxProduct
        '
        Me.gboxProduct.Controls.Add(Me.uiCtrlProductCode)
        Me.gboxProduct.Controls.Add(Me.chkKeepFocus)
        Me.gboxProduct.Controls.Add(Me.chkHoldProduct)
        Me.gboxProduct.Controls.Add(Me.lblProduct)
        Me.gboxProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gboxProduct.Location = New System.Drawing.Point(12, 118)
        Me.gboxProduct.Name = "gboxProduct"
        Me.gboxProduct.Size = New System.Drawing.Size(677, 59)
        Me.gboxProduct.TabIndex = 1
        Me.gboxProduct.TabStop = False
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
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(89, 17)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = False
        Me.uiCtrlProductCode.Price = 0.0R
        Me.uiCtrlProductCode.ProductCode = ""
        Me.uiCtrlProductCode.ProductCombinitionID = 0
        Me.uiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductID = 0
        Me.uiCtrlProductCode.ProductItemID = 0
        Me.uiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.uiCtrlProductCode.SessionQty = 0.0R
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(235, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.uiCtrlProductCode.Stock = 0.0R
        Me.uiCtrlProductCode.TabIndex = 3
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.UsingForSessions = False
        Me.uiCtrlProductCode.VAT = 0.0R
        Me.uiCtrlProductCode.VatType = ""
        Me.uiCtrlProductCode.VatValue = 0.0R
        Me.uiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'chkKeepFocus
        '
        Me.chkKeepFocus.AutoSize = True
        Me.chkKeepFocus.Location = New System.Drawing.Point(459, 19)
        Me.chkKeepFocus.Name = "chkKeepFocus"
        Me.chkKeepFocus.Size = New System.Drawing.Size(83, 17)
        Me.chkKeepFocus.TabIndex = 5
        Me.chkKeepFocus.Text = "Keep Focus"
        Me.chkKeepFocus.UseVisualStyleBackColor = True
        '
        'chkHoldProduct
        '
        Me.chkHoldProduct.AutoSize = True
        Me.chkHoldProduct.Location = New System.Drawing.Point(330, 19)
        Me.chkHoldProduct.Name = "chkHoldProduct"
        Me.chkHoldProduct.Size = New System.Drawing.Size(113, 17)
        Me.chkHoldProduct.TabIndex = 4
        Me.chkHoldProduct.Text = "Hold Product Help"
        Me.chkHoldProduct.UseVisualStyleBackColor = True
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(6, 20)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(77, 15)
        Me.lblProduct.TabIndex = 2
        Me.lblProduct.Text = "Product Code"
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.btnPrintOrderNew)
        Me.grpPrint.Controls.Add(Me.btnPrintOrder)
        Me.grpPrint.Controls.Add(Me.ChkProductPicture)
        Me.grpPrint.Controls.Add(Me.chkProductPrice)
        Me.grpPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpPrint.Location = New System.Drawing.Point(695, 86)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(313, 91)
        Me.grpPrint.TabIndex = 4
        Me.grpPrint.TabStop = False
        '
        'btnPrintOrderNew
        '
        Me.btnPrintOrderNew.Location = New System.Drawing.Point(219, 26)
        Me.btnPrintOrderNew.Name = "btnPrintOrderNew"
        Me.btnPrintOrderNew.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintOrderNew.TabIndex = 3
        Me.btnPrintOrderNew.Tag = "HideText"
        Me.btnPrintOrderNew.Text = " "
        Me.btnPrintOrderNew.UseVisualStyleBackColor = True
        Me.btnPrintOrderNew.Visible = False
        '
        'btnPrintOrder
        '
        Me.btnPrintOrder.Location = New System.Drawing.Point(165, 26)
        Me.btnPrintOrder.Name = "btnPrintOrder"
        Me.btnPrintOrder.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintOrder.TabIndex = 2
        Me.btnPrintOrder.Tag = "HideText"
        Me.btnPrintOrder.Text = " "
        Me.btnPrintOrder.UseVisualStyleBackColor = True
        '
        'ChkProductPicture
        '
        Me.ChkProductPicture.Location = New System.Drawing.Point(10, 55)
        Me.ChkProductPicture.Name = "ChkProductPicture"
        Me.ChkProductPicture.Size = New System.Drawing.Size(152, 19)
        Me.ChkProductPicture.TabIndex = 1
        Me.ChkProductPicture.Text = "Print Product Picture"
        Me.ChkProductPicture.UseVisualStyleBackColor = True
        Me.ChkProductPicture.Visible = False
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
        Me.GroupBox4.Controls.Add(Me.lblOrderNo)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(695, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(153, 75)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order No"
        '
        'lblOrderNo
        '
        Me.lblOrderNo.Location = New System.Drawing.Point(7, 33)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(140, 17)
        Me.lblOrderNo.TabIndex = 0
        Me.lblOrderNo.Text = "0"
        Me.lblOrderNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.cboCustomer)
        Me.GroupBox1.Controls.Add(Me.dtpDeliveryDate)
        Me.GroupBox1.Controls.Add(Me.dtpOrderDate)
        Me.GroupBox1.Controls.Add(Me.lblCustomer)
        Me.GroupBox1.Controls.Add(Me.txtRefNo)
        Me.GroupBox1.Controls.Add(Me.lblDeliveryDate)
        Me.GroupBox1.Controls.Add(Me.lblOrderDate)
        Me.GroupBox1.Controls.Add(Me.lblRefNo)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(677, 110)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(358, 50)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(61, 16)
        Me.lblAddress.TabIndex = 8
        Me.lblAddress.Text = "Comments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(425, 48)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(246, 53)
        Me.txtComments.TabIndex = 9
        '
        'cboCustomer
        '
        Me.cboCustomer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCustomer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboCustomer.FormattingEnabled = True
        Me.cboCustomer.Location = New System.Drawing.Point(89, 19)
        Me.cboCustomer.Name = "cboCustomer"
        Me.cboCustomer.Size = New System.Drawing.Size(246, 21)
        Me.cboCustomer.TabIndex = 1
        '
        'dtpDeliveryDate
        '
        Me.dtpDeliveryDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDeliveryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeliveryDate.Location = New System.Drawing.Point(89, 73)
        Me.dtpDeliveryDate.Name = "dtpDeliveryDate"
        Me.dtpDeliveryDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpDeliveryDate.TabIndex = 7
        '
        'dtpOrderDate
        '
        Me.dtpOrderDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpOrderDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOrderDate.Location = New System.Drawing.Point(89, 46)
        Me.dtpOrderDate.Name = "dtpOrderDate"
        Me.dtpOrderDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpOrderDate.TabIndex = 5
        '
        'lblCustomer
        '
        Me.lblCustomer.Location = New System.Drawing.Point(6, 22)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(77, 15)
        Me.lblCustomer.TabIndex = 0
        Me.lblCustomer.Text = "Customer"
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(425, 19)
        Me.txtRefNo.MaxLength = 50
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(246, 20)
        Me.txtRefNo.TabIndex = 3
        Me.txtRefNo.Tag = ""
        '
        'lblDeliveryDate
        '
        Me.lblDeliveryDate.Location = New System.Drawing.Point(6, 76)
        Me.lblDeliveryDate.Name = "lblDeliveryDate"
        Me.lblDeliveryDate.Size = New System.Drawing.Size(77, 15)
        Me.lblDeliveryDate.TabIndex = 6
        Me.lblDeliveryDate.Text = "Delivery Date"
        '
        'lblOrderDate
        '
        Me.lblOrderDate.Location = New System.Drawing.Point(6, 49)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(77, 15)
        Me.lblOrderDate.TabIndex = 4
        Me.lblOrderDate.Text = "Order Date"
        '
        'lblRefNo
        '
        Me.lblRefNo.Location = New System.Drawing.Point(358, 22)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(61, 15)
        Me.lblRefNo.TabIndex = 2
        Me.lblRefNo.Text = "Ref No."
        '
        'tabPgRecord
        '
        Me.tabPgRecord.Controls.Add(Me.GroupBox17)
        Me.tabPgRecord.Controls.Add(Me.GroupBox15)
        Me.tabPgRecord.Location = New System.Drawing.Point(4, 22)
        Me.tabPgRecord.Name = "tabPgRecord"
        Me.tabPgRecord.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgRecord.Size = New System.Drawing.Size(1020, 522)
        Me.tabPgRecord.TabIndex = 1
        Me.tabPgRecord.Text = "Records"
        Me.tabPgRecord.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.grdAllRecord)
        Me.GroupBox17.Controls.Add(Me.UiCtrlGridBarRecord)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(7, 95)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1006, 420)
        Me.GroupBox17.TabIndex = 7
        Me.GroupBox17.TabStop = False
        '
        'grdAllRecord
        '
        Me.grdAllRecord.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecord.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdAllRecord.GroupByBoxVisible = False
        Me.grdAllRecord.Location = New System.Drawing.Point(6, 50)
        Me.grdAllRecord.Name = "grdAllRecord"
        Me.grdAllRecord.Size = New System.Drawing.Size(994, 365)
        Me.grdAllRecord.TabIndex = 1
        '
        'UiCtrlGridBarRecord
        '
        Me.UiCtrlGridBarRecord.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBarRecord.MyGrid = Me.grdAllRecord
        Me.UiCtrlGridBarRecord.Name = "UiCtrlGridBarRecord"
        Me.UiCtrlGridBarRecord.Size = New System.Drawing.Size(995, 25)
        Me.UiCtrlGridBarRecord.TabIndex = 0
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox15.Controls.Add(Me.chkViewAll)
        Me.GroupBox15.Controls.Add(Me.GroupBox16)
        Me.GroupBox15.Controls.Add(Me.grpAllDates)
        Me.GroupBox15.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(1006, 83)
        Me.GroupBox15.TabIndex = 6
        Me.GroupBox15.TabStop = False
        '
        'chkViewAll
        '
        Me.chkViewAll.AutoSize = True
        Me.chkViewAll.Location = New System.Drawing.Point(937, 60)
        Me.chkViewAll.Name = "chkViewAll"
        Me.chkViewAll.Size = New System.Drawing.Size(63, 17)
        Me.chkViewAll.TabIndex = 2
        Me.chkViewAll.Text = "View All"
        Me.chkViewAll.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox16.Controls.Add(Me.cboCustomerRecord)
        Me.GroupBox16.Controls.Add(Me.Label4)
        Me.GroupBox16.Location = New System.Drawing.Point(277, 15)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(300, 61)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.TabStop = False
        '
        'cboCustomerRecord
        '
        Me.cboCustomerRecord.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCustomerRecord.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboCustomerRecord.FormattingEnabled = True
        Me.cboCustomerRecord.Location = New System.Drawing.Point(9, 32)
        Me.cboCustomerRecord.Name = "cboCustomerRecord"
        Me.cboCustomerRecord.Size = New System.Drawing.Size(285, 21)
        Me.cboCustomerRecord.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Customer Name"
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
        Me.grpAllDates.Location = New System.Drawing.Point(6, 15)
        Me.grpAllDates.Name = "grpAllDates"
        Me.grpAllDates.Size = New System.Drawing.Size(265, 62)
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
        Me.Label3.Location = New System.Drawing.Point(124, 32)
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
        Me.dtpEnd.Location = New System.Drawing.Point(143, 34)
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
        Me.dtpFirst.Location = New System.Drawing.Point(6, 34)
        Me.dtpFirst.Name = "dtpFirst"
        Me.dtpFirst.Size = New System.Drawing.Size(113, 20)
        Me.dtpFirst.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UiCtrlScreenLock)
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
        Me.Panel1.Location = New System.Drawing.Point(-1, 552)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
        '
        'UiCtrlScreenLock
        '
        Me.UiCtrlScreenLock.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
        Me.UiCtrlScreenLock.Location = New System.Drawing.Point(905, 2)
        Me.UiCtrlScreenLock.Name = "UiCtrlScreenLock"
        Me.UiCtrlScreenLock.Size = New System.Drawing.Size(54, 44)
        Me.UiCtrlScreenLock.TabIndex = 9
        Me.UiCtrlScreenLock.Tag = "HideText"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 10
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
        'frmAdvanceOrdering
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabAdvanceOrdering)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmAdvanceOrdering"
        Me.Text = "Advance Ordering"
        Me.TabAdvanceOrdering.ResumeLayout(False)
        Me.tabPgSelect.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPgAdvanceOrdering.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdDtlRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxProduct.ResumeLayout(False)
        Me.gboxProduct.PerformLayout()
        Me.grpPrint.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabPgRecord.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.grdAllRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.grpAllDates.ResumeLayout(False)
        Me.grpAllDates.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabAdvanceOrdering As System.Windows.Forms.TabControl
    Friend WithEvents TabPgAdvanceOrdering As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOrderStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar As Zenbevel.uiCtrlGridBar
    Friend WithEvents gboxProduct As System.Windows.Forms.GroupBox
    Friend WithEvents chkKeepFocus As System.Windows.Forms.CheckBox
    Friend WithEvents chkHoldProduct As System.Windows.Forms.CheckBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrintOrderNew As System.Windows.Forms.Button
    Friend WithEvents btnPrintOrder As System.Windows.Forms.Button
    Friend WithEvents ChkProductPicture As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductPrice As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDeliveryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpOrderDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDeliveryDate As System.Windows.Forms.Label
    Friend WithEvents lblOrderDate As System.Windows.Forms.Label
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiCtrlScreenLock As Zenbevel.uiCtrlScreenLock
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents cboCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOrderNo As System.Windows.Forms.Label
    Friend WithEvents uiCtrlProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents grdDtlRecord As Janus.Windows.GridEX.GridEX
    Friend WithEvents tabPgRecord As System.Windows.Forms.TabPage
    Friend WithEvents tabPgSelect As System.Windows.Forms.TabPage
    Friend WithEvents btnLoadProduct As System.Windows.Forms.Button
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecord As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBarRecord As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents chkViewAll As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents cboCustomerRecord As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpAllDates As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllDates As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFirst As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
End Class
