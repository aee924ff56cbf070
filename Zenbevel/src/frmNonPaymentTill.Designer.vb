Partial Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNonPaymentTill))
        GridEXLayout2 = New Janus.Windows.GridEX.GridEXLayout
        Me.btnReturn = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.grdSaleReturn = New Janus.Windows.GridEX.GridEX
        Me.btnExit = New System.Windows.Forms.Button
        Me.chkShowPicture = New System.Windows.Forms.CheckBox
        Me.chkHold = New System.Windows.Forms.CheckBox
        Me.grpProductSKU = New System.Windows.Forms.GroupBox
        Me.chkCPDiscount = New System.Windows.Forms.CheckBox
        Me.txtProductCode = New Zenbevel.uiCtrlProductCode
        Me.txtProductQty = New System.Windows.Forms.TextBox
        Me.btnHelpForKeys = New System.Windows.Forms.Button
        Me.lblNetTotal = New System.Windows.Forms.Label
        Me.txtNetTotal = New System.Windows.Forms.TextBox
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.dtpSearchTo = New System.Windows.Forms.DateTimePicker
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.dtpSearchFrom = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnLastInv = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.txtSearchInvoiceNo = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.txtEmployeeName = New System.Windows.Forms.TextBox
        Me.grpSalePerson = New System.Windows.Forms.GroupBox
        Me.txtEmployeeCode = New Zenbevel.uiCtrlEmployeeCode
        Me.grpInvoiceNo = New System.Windows.Forms.GroupBox
        Me.txtPOSInvoiceNo = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnDeleteLoaded = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.TabPgSearch = New System.Windows.Forms.TabPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TabPgSaleAndReturn = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pnlGridSettings = New System.Windows.Forms.Panel
        Me.lnkHideGridSettings = New System.Windows.Forms.LinkLabel
        Me.btnResetGridSettings = New System.Windows.Forms.Button
        Me.btnSaveGridSettings = New System.Windows.Forms.Button
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel
        Me.Button27 = New System.Windows.Forms.Button
        Me.Button38 = New System.Windows.Forms.Button
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button20 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.Button22 = New System.Windows.Forms.Button
        Me.Button23 = New System.Windows.Forms.Button
        Me.Button24 = New System.Windows.Forms.Button
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.Button28 = New System.Windows.Forms.Button
        Me.Button29 = New System.Windows.Forms.Button
        Me.Button30 = New System.Windows.Forms.Button
        Me.Button31 = New System.Windows.Forms.Button
        Me.Button32 = New System.Windows.Forms.Button
        Me.Button33 = New System.Windows.Forms.Button
        Me.Button34 = New System.Windows.Forms.Button
        Me.Button35 = New System.Windows.Forms.Button
        Me.Button36 = New System.Windows.Forms.Button
        Me.Button37 = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.picTitle = New System.Windows.Forms.PictureBox
        Me.grpDateTime = New System.Windows.Forms.GroupBox
        Me.dtSaleTime = New System.Windows.Forms.DateTimePicker
        Me.dtSaleDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.UiCtrlScreenLock1 = New Zenbevel.uiCtrlScreenLock
        Me.lblCopies = New System.Windows.Forms.Label
        Me.txtNoofCopies = New System.Windows.Forms.TextBox
        Me.btnSearchInvoice = New System.Windows.Forms.Button
        Me.chkPrintInvoice = New System.Windows.Forms.CheckBox
        Me.grpComments = New System.Windows.Forms.GroupBox
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.pnlLoaders = New System.Windows.Forms.Panel
        Me.lnkHideLoader = New System.Windows.Forms.LinkLabel
        Me.btnSalesLoader = New System.Windows.Forms.Button
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.TabSaleAndReturn = New System.Windows.Forms.TabControl
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.mscCustomerDisplay = New System.IO.Ports.SerialPort(Me.components)
        Me.btnTouchScreen = New System.Windows.Forms.Button
        Me.lnkLoader = New System.Windows.Forms.LinkLabel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lnkSaveGridStructure = New System.Windows.Forms.LinkLabel
        Me.GroupBox6.SuspendLayout()
        CType(Me.grdSaleReturn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProductSKU.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.grpSalePerson.SuspendLayout()
        Me.grpInvoiceNo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPgSearch.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgSaleAndReturn.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlGridSettings.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDateTime.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.grpComments.SuspendLayout()
        Me.pnlLoaders.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabSaleAndReturn.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnReturn
        '
        Me.btnReturn.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnReturn.Location = New System.Drawing.Point(350, 10)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(47, 25)
        Me.btnReturn.TabIndex = 4
        Me.btnReturn.TabStop = False
        Me.btnReturn.Tag = ""
        Me.btnReturn.Text = "&Return"
        Me.btnReturn.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(911, 3)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnPrint.TabIndex = 9
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.Text = " "
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.grdSaleReturn)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(6, 155)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(777, 259)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        '
        'grdSaleReturn
        '
        Me.grdSaleReturn.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdSaleReturn.DesignTimeLayout = GridEXLayout1
        Me.grdSaleReturn.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSaleReturn.EmptyRows = True
        Me.grdSaleReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSaleReturn.GroupByBoxVisible = False
        Me.grdSaleReturn.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdSaleReturn.Location = New System.Drawing.Point(10, 11)
        Me.grdSaleReturn.Name = "grdSaleReturn"
        Me.grdSaleReturn.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdSaleReturn.Size = New System.Drawing.Size(760, 242)
        Me.grdSaleReturn.TabIndex = 0
        Me.grdSaleReturn.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdSaleReturn.TabStop = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'chkShowPicture
        '
        Me.chkShowPicture.AutoSize = True
        Me.chkShowPicture.Location = New System.Drawing.Point(265, 17)
        Me.chkShowPicture.Name = "chkShowPicture"
        Me.chkShowPicture.Size = New System.Drawing.Size(74, 17)
        Me.chkShowPicture.TabIndex = 3
        Me.chkShowPicture.TabStop = False
        Me.chkShowPicture.Text = "Show Pic."
        Me.chkShowPicture.UseVisualStyleBackColor = True
        '
        'chkHold
        '
        Me.chkHold.AutoSize = True
        Me.chkHold.Location = New System.Drawing.Point(210, 17)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Size = New System.Drawing.Size(48, 17)
        Me.chkHold.TabIndex = 2
        Me.chkHold.TabStop = False
        Me.chkHold.Text = "Hold"
        Me.chkHold.UseVisualStyleBackColor = True
        '
        'grpProductSKU
        '
        Me.grpProductSKU.Controls.Add(Me.chkCPDiscount)
        Me.grpProductSKU.Controls.Add(Me.btnReturn)
        Me.grpProductSKU.Controls.Add(Me.chkShowPicture)
        Me.grpProductSKU.Controls.Add(Me.chkHold)
        Me.grpProductSKU.Controls.Add(Me.txtProductCode)
        Me.grpProductSKU.Controls.Add(Me.txtProductQty)
        Me.grpProductSKU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductSKU.Location = New System.Drawing.Point(6, 121)
        Me.grpProductSKU.Name = "grpProductSKU"
        Me.grpProductSKU.Size = New System.Drawing.Size(609, 39)
        Me.grpProductSKU.TabIndex = 3
        Me.grpProductSKU.TabStop = False
        Me.grpProductSKU.Text = "Qty/ Product (SKU)"
        '
        'chkCPDiscount
        '
        Me.chkCPDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCPDiscount.Location = New System.Drawing.Point(470, 17)
        Me.chkCPDiscount.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCPDiscount.Name = "chkCPDiscount"
        Me.chkCPDiscount.Size = New System.Drawing.Size(98, 17)
        Me.chkCPDiscount.TabIndex = 5
        Me.chkCPDiscount.Text = "Cut-Piece Dist"
        Me.chkCPDiscount.UseVisualStyleBackColor = True
        '
        'txtProductCode
        '
        Me.txtProductCode.AllowHold = False
        Me.txtProductCode.AllowiWeightBarCodeScanning = True
        Me.txtProductCode.ApplyLineItemFilter = False
        Me.txtProductCode.ClearAfterSelection = True
        Me.txtProductCode.CombinitionCode = ""
        Me.txtProductCode.CombinitionID = 0
        Me.txtProductCode.CombinitionName = ""
        Me.txtProductCode.CostPrice = 0.0R
        Me.txtProductCode.CustomerBarCodeEnabled = True
        Me.txtProductCode.EditMask = Nothing
        Me.txtProductCode.FilterByLineItemCombo = Nothing
        Me.txtProductCode.IsNewRecord = False
        Me.txtProductCode.KeepFocus = True
        Me.txtProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProductCode.LastSelectedLineItem = Nothing
        Me.txtProductCode.LineItemID = 0
        Me.txtProductCode.LineItemName = ""
        Me.txtProductCode.Location = New System.Drawing.Point(66, 15)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.NewMode = False
        Me.txtProductCode.Price = 0.0R
        Me.txtProductCode.ProductCode = ""
        Me.txtProductCode.ProductCombinitionID = 0
        Me.txtProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ProductID = 0
        Me.txtProductCode.ProductItemID = 0
        Me.txtProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProductCode.SessionQty = 0.0R
        Me.txtProductCode.Size = New System.Drawing.Size(138, 20)
        Me.txtProductCode.SizeCode = ""
        Me.txtProductCode.SizeID = 0
        Me.txtProductCode.SizeName = ""
        Me.txtProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.F4
        Me.txtProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.txtProductCode.Stock = 0.0R
        Me.txtProductCode.TabIndex = 1
        Me.txtProductCode.Tag = "IsRequired"
        Me.txtProductCode.UsingForSessions = False
        Me.txtProductCode.VAT = 0.0R
        Me.txtProductCode.VatType = ""
        Me.txtProductCode.VatValue = 0.0R
        Me.txtProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'txtProductQty
        '
        Me.txtProductQty.Location = New System.Drawing.Point(10, 15)
        Me.txtProductQty.MaxLength = 5
        Me.txtProductQty.Name = "txtProductQty"
        Me.txtProductQty.Size = New System.Drawing.Size(52, 20)
        Me.txtProductQty.TabIndex = 0
        Me.txtProductQty.Tag = "IsRequired"
        Me.txtProductQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnHelpForKeys
        '
        Me.btnHelpForKeys.Image = CType(resources.GetObject("btnHelpForKeys.Image"), System.Drawing.Image)
        Me.btnHelpForKeys.Location = New System.Drawing.Point(1003, -2)
        Me.btnHelpForKeys.Name = "btnHelpForKeys"
        Me.btnHelpForKeys.Size = New System.Drawing.Size(21, 22)
        Me.btnHelpForKeys.TabIndex = 6
        Me.btnHelpForKeys.TabStop = False
        Me.btnHelpForKeys.UseVisualStyleBackColor = True
        '
        'lblNetTotal
        '
        Me.lblNetTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetTotal.Location = New System.Drawing.Point(3, 11)
        Me.lblNetTotal.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNetTotal.Name = "lblNetTotal"
        Me.lblNetTotal.Size = New System.Drawing.Size(116, 25)
        Me.lblNetTotal.TabIndex = 0
        Me.lblNetTotal.Text = "Net Total"
        Me.lblNetTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNetTotal
        '
        Me.txtNetTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetTotal.Location = New System.Drawing.Point(134, 12)
        Me.txtNetTotal.MaxLength = 10
        Me.txtNetTotal.Multiline = True
        Me.txtNetTotal.Name = "txtNetTotal"
        Me.txtNetTotal.Size = New System.Drawing.Size(216, 65)
        Me.txtNetTotal.TabIndex = 1
        Me.txtNetTotal.Tag = "ReadOnly"
        Me.txtNetTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 3)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 3)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 3)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'dtpSearchTo
        '
        Me.dtpSearchTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSearchTo.Location = New System.Drawing.Point(112, 15)
        Me.dtpSearchTo.Name = "dtpSearchTo"
        Me.dtpSearchTo.Size = New System.Drawing.Size(100, 20)
        Me.dtpSearchTo.TabIndex = 1
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout2.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition ID="""" /></RootTable></GridEXLayoutD" & _
            "ata>"
        Me.GridEX1.DesignTimeLayout = GridEXLayout2
        Me.GridEX1.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX1.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX1.Location = New System.Drawing.Point(10, 15)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Size = New System.Drawing.Size(974, 429)
        Me.GridEX1.TabIndex = 0
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.GridEX1.TabStop = False
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.GridEX1)
        Me.GroupBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox14.Location = New System.Drawing.Point(6, 56)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(990, 450)
        Me.GroupBox14.TabIndex = 4
        Me.GroupBox14.TabStop = False
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.dtpSearchTo)
        Me.GroupBox17.Controls.Add(Me.dtpSearchFrom)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(129, 11)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(215, 39)
        Me.GroupBox17.TabIndex = 1
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "From / To Date"
        '
        'dtpSearchFrom
        '
        Me.dtpSearchFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSearchFrom.Location = New System.Drawing.Point(6, 15)
        Me.dtpSearchFrom.Name = "dtpSearchFrom"
        Me.dtpSearchFrom.Size = New System.Drawing.Size(100, 20)
        Me.dtpSearchFrom.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnLastInv)
        Me.Panel1.Controls.Add(Me.btnPrint)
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
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
        '
        'btnLastInv
        '
        Me.btnLastInv.FlatAppearance.BorderSize = 0
        Me.btnLastInv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLastInv.Image = My.Resources.Resources.last_invoice1
        Me.btnLastInv.Location = New System.Drawing.Point(228, 2)
        Me.btnLastInv.Name = "btnLastInv"
        Me.btnLastInv.Size = New System.Drawing.Size(48, 48)
        Me.btnLastInv.TabIndex = 63
        Me.btnLastInv.TabStop = False
        Me.btnLastInv.Tag = "HideText"
        Me.btnLastInv.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 3)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.txtSearchInvoiceNo)
        Me.GroupBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox18.Location = New System.Drawing.Point(7, 11)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(117, 39)
        Me.GroupBox18.TabIndex = 0
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Bill ID"
        '
        'txtSearchInvoiceNo
        '
        Me.txtSearchInvoiceNo.Location = New System.Drawing.Point(10, 15)
        Me.txtSearchInvoiceNo.MaxLength = 5
        Me.txtSearchInvoiceNo.Name = "txtSearchInvoiceNo"
        Me.txtSearchInvoiceNo.Size = New System.Drawing.Size(101, 20)
        Me.txtSearchInvoiceNo.TabIndex = 0
        Me.txtSearchInvoiceNo.Tag = "IsRequired"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(350, 33)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "All POS"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'txtEmployeeName
        '
        Me.txtEmployeeName.Location = New System.Drawing.Point(120, 15)
        Me.txtEmployeeName.MaxLength = 50
        Me.txtEmployeeName.Name = "txtEmployeeName"
        Me.txtEmployeeName.Size = New System.Drawing.Size(143, 20)
        Me.txtEmployeeName.TabIndex = 1
        Me.txtEmployeeName.Tag = "ReadOnly"
        '
        'grpSalePerson
        '
        Me.grpSalePerson.Controls.Add(Me.txtEmployeeCode)
        Me.grpSalePerson.Controls.Add(Me.txtEmployeeName)
        Me.grpSalePerson.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSalePerson.Location = New System.Drawing.Point(6, 81)
        Me.grpSalePerson.Name = "grpSalePerson"
        Me.grpSalePerson.Size = New System.Drawing.Size(267, 39)
        Me.grpSalePerson.TabIndex = 0
        Me.grpSalePerson.TabStop = False
        Me.grpSalePerson.Text = "Sale &Person"
        '
        'txtEmployeeCode
        '
        Me.txtEmployeeCode.EmployeeID = CType(0, Long)
        Me.txtEmployeeCode.EmployeeName = Nothing
        Me.txtEmployeeCode.FilterByShopID = CType(0, Long)
        Me.txtEmployeeCode.Location = New System.Drawing.Point(10, 15)
        Me.txtEmployeeCode.Name = "txtEmployeeCode"
        Me.txtEmployeeCode.SelectedCustomerShopID = CType(0, Long)
        Me.txtEmployeeCode.ShowSalesPersonOnly = False
        Me.txtEmployeeCode.Size = New System.Drawing.Size(103, 20)
        Me.txtEmployeeCode.TabIndex = 0
        Me.txtEmployeeCode.Tag = Nothing
        '
        'grpInvoiceNo
        '
        Me.grpInvoiceNo.Controls.Add(Me.txtPOSInvoiceNo)
        Me.grpInvoiceNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoiceNo.Location = New System.Drawing.Point(320, 81)
        Me.grpInvoiceNo.Name = "grpInvoiceNo"
        Me.grpInvoiceNo.Size = New System.Drawing.Size(80, 39)
        Me.grpInvoiceNo.TabIndex = 1
        Me.grpInvoiceNo.TabStop = False
        Me.grpInvoiceNo.Text = "Bill ID"
        '
        'txtPOSInvoiceNo
        '
        Me.txtPOSInvoiceNo.Location = New System.Drawing.Point(6, 15)
        Me.txtPOSInvoiceNo.MaxLength = 5
        Me.txtPOSInvoiceNo.Name = "txtPOSInvoiceNo"
        Me.txtPOSInvoiceNo.Size = New System.Drawing.Size(69, 20)
        Me.txtPOSInvoiceNo.TabIndex = 0
        Me.txtPOSInvoiceNo.TabStop = False
        Me.txtPOSInvoiceNo.Tag = "ReadOnly"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnDeleteLoaded)
        Me.GroupBox3.Controls.Add(Me.btnSearch)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.GroupBox14)
        Me.GroupBox3.Controls.Add(Me.GroupBox17)
        Me.GroupBox3.Controls.Add(Me.GroupBox18)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1002, 512)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'btnDeleteLoaded
        '
        Me.btnDeleteLoaded.Location = New System.Drawing.Point(895, 17)
        Me.btnDeleteLoaded.Name = "btnDeleteLoaded"
        Me.btnDeleteLoaded.Size = New System.Drawing.Size(91, 37)
        Me.btnDeleteLoaded.TabIndex = 5
        Me.btnDeleteLoaded.TabStop = False
        Me.btnDeleteLoaded.Tag = ""
        Me.btnDeleteLoaded.Text = "Delete All Loaded"
        Me.btnDeleteLoaded.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(418, 17)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(91, 37)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.TabStop = False
        Me.btnSearch.Tag = ""
        Me.btnSearch.Text = "Search Bill"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'TabPgSearch
        '
        Me.TabPgSearch.Controls.Add(Me.GroupBox3)
        Me.TabPgSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSearch.Name = "TabPgSearch"
        Me.TabPgSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSearch.Size = New System.Drawing.Size(1020, 520)
        Me.TabPgSearch.TabIndex = 1
        Me.TabPgSearch.Text = "Search"
        Me.TabPgSearch.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(621, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(162, 141)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 42
        Me.PictureBox1.TabStop = False
        '
        'TabPgSaleAndReturn
        '
        Me.TabPgSaleAndReturn.Controls.Add(Me.GroupBox1)
        Me.TabPgSaleAndReturn.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSaleAndReturn.Name = "TabPgSaleAndReturn"
        Me.TabPgSaleAndReturn.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSaleAndReturn.Size = New System.Drawing.Size(1020, 520)
        Me.TabPgSaleAndReturn.TabIndex = 0
        Me.TabPgSaleAndReturn.Text = "Non Payment Till"
        Me.TabPgSaleAndReturn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnlGridSettings)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel2)
        Me.GroupBox1.Controls.Add(Me.GroupBox10)
        Me.GroupBox1.Controls.Add(Me.picTitle)
        Me.GroupBox1.Controls.Add(Me.grpDateTime)
        Me.GroupBox1.Controls.Add(Me.GroupBox15)
        Me.GroupBox1.Controls.Add(Me.grpComments)
        Me.GroupBox1.Controls.Add(Me.grpProductSKU)
        Me.GroupBox1.Controls.Add(Me.grpSalePerson)
        Me.GroupBox1.Controls.Add(Me.grpInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.pnlLoaders)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 512)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'pnlGridSettings
        '
        Me.pnlGridSettings.Controls.Add(Me.lnkHideGridSettings)
        Me.pnlGridSettings.Controls.Add(Me.btnResetGridSettings)
        Me.pnlGridSettings.Controls.Add(Me.btnSaveGridSettings)
        Me.pnlGridSettings.Location = New System.Drawing.Point(726, 0)
        Me.pnlGridSettings.Name = "pnlGridSettings"
        Me.pnlGridSettings.Size = New System.Drawing.Size(268, 155)
        Me.pnlGridSettings.TabIndex = 56
        Me.pnlGridSettings.Visible = False
        '
        'lnkHideGridSettings
        '
        Me.lnkHideGridSettings.AutoSize = True
        Me.lnkHideGridSettings.Location = New System.Drawing.Point(210, 9)
        Me.lnkHideGridSettings.Name = "lnkHideGridSettings"
        Me.lnkHideGridSettings.Size = New System.Drawing.Size(50, 13)
        Me.lnkHideGridSettings.TabIndex = 55
        Me.lnkHideGridSettings.TabStop = True
        Me.lnkHideGridSettings.Text = "<<< Hide"
        '
        'btnResetGridSettings
        '
        Me.btnResetGridSettings.Location = New System.Drawing.Point(106, 10)
        Me.btnResetGridSettings.Name = "btnResetGridSettings"
        Me.btnResetGridSettings.Size = New System.Drawing.Size(90, 36)
        Me.btnResetGridSettings.TabIndex = 0
        Me.btnResetGridSettings.Text = "Reset Default Settings"
        Me.btnResetGridSettings.UseVisualStyleBackColor = True
        '
        'btnSaveGridSettings
        '
        Me.btnSaveGridSettings.Location = New System.Drawing.Point(10, 10)
        Me.btnSaveGridSettings.Name = "btnSaveGridSettings"
        Me.btnSaveGridSettings.Size = New System.Drawing.Size(90, 36)
        Me.btnSaveGridSettings.TabIndex = 0
        Me.btnSaveGridSettings.Text = "Save Current Settings"
        Me.btnSaveGridSettings.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.Button27)
        Me.FlowLayoutPanel4.Controls.Add(Me.Button38)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(644, 0)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(74, 83)
        Me.FlowLayoutPanel4.TabIndex = 53
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(3, 3)
        Me.Button27.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(60, 38)
        Me.Button27.TabIndex = 50
        Me.Button27.Text = "<<"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(3, 44)
        Me.Button38.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(60, 38)
        Me.Button38.TabIndex = 51
        Me.Button38.Text = ">>"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Button17)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button18)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button19)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button20)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button21)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button22)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button23)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button24)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button25)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button26)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button28)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button29)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button30)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button31)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button32)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button33)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button34)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button35)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button36)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button37)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(656, 83)
        Me.FlowLayoutPanel2.TabIndex = 52
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(3, 3)
        Me.Button17.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(60, 38)
        Me.Button17.TabIndex = 0
        Me.Button17.Text = "Buton1"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(67, 3)
        Me.Button18.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(60, 38)
        Me.Button18.TabIndex = 0
        Me.Button18.Text = "Button1"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(131, 3)
        Me.Button19.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(60, 38)
        Me.Button19.TabIndex = 0
        Me.Button19.Text = "Button1"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(195, 3)
        Me.Button20.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(60, 38)
        Me.Button20.TabIndex = 0
        Me.Button20.Text = "Button1"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(259, 3)
        Me.Button21.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 38)
        Me.Button21.TabIndex = 0
        Me.Button21.Text = "Button1"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(323, 3)
        Me.Button22.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(60, 38)
        Me.Button22.TabIndex = 0
        Me.Button22.Text = "Button1"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(387, 3)
        Me.Button23.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(60, 38)
        Me.Button23.TabIndex = 0
        Me.Button23.Text = "Button1"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(451, 3)
        Me.Button24.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(60, 38)
        Me.Button24.TabIndex = 0
        Me.Button24.Text = "Button1"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(515, 3)
        Me.Button25.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(60, 38)
        Me.Button25.TabIndex = 0
        Me.Button25.Text = "Button1"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(579, 3)
        Me.Button26.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(60, 38)
        Me.Button26.TabIndex = 0
        Me.Button26.Text = "Button1"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(3, 44)
        Me.Button28.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(60, 38)
        Me.Button28.TabIndex = 0
        Me.Button28.Text = "Button1"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(67, 44)
        Me.Button29.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(60, 38)
        Me.Button29.TabIndex = 0
        Me.Button29.Text = "Button1"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(131, 44)
        Me.Button30.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(60, 38)
        Me.Button30.TabIndex = 0
        Me.Button30.Text = "Button1"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(195, 44)
        Me.Button31.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(60, 38)
        Me.Button31.TabIndex = 0
        Me.Button31.Text = "Button1"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(259, 44)
        Me.Button32.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(60, 38)
        Me.Button32.TabIndex = 0
        Me.Button32.Text = "Button1"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(323, 44)
        Me.Button33.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(60, 38)
        Me.Button33.TabIndex = 0
        Me.Button33.Text = "Button1"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(387, 44)
        Me.Button34.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(60, 38)
        Me.Button34.TabIndex = 0
        Me.Button34.Text = "Button1"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(451, 44)
        Me.Button35.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(60, 38)
        Me.Button35.TabIndex = 0
        Me.Button35.Text = "Button1"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(515, 44)
        Me.Button36.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(60, 38)
        Me.Button36.TabIndex = 0
        Me.Button36.Text = "Button1"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(579, 44)
        Me.Button37.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(60, 38)
        Me.Button37.TabIndex = 0
        Me.Button37.Text = "Button1"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtNetTotal)
        Me.GroupBox10.Controls.Add(Me.lblNetTotal)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(427, 420)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(356, 86)
        Me.GroupBox10.TabIndex = 7
        Me.GroupBox10.TabStop = False
        '
        'picTitle
        '
        Me.picTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTitle.Location = New System.Drawing.Point(6, 10)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(609, 55)
        Me.picTitle.TabIndex = 45
        Me.picTitle.TabStop = False
        '
        'grpDateTime
        '
        Me.grpDateTime.Controls.Add(Me.dtSaleTime)
        Me.grpDateTime.Controls.Add(Me.dtSaleDate)
        Me.grpDateTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDateTime.Location = New System.Drawing.Point(405, 81)
        Me.grpDateTime.Name = "grpDateTime"
        Me.grpDateTime.Size = New System.Drawing.Size(210, 39)
        Me.grpDateTime.TabIndex = 2
        Me.grpDateTime.TabStop = False
        Me.grpDateTime.Text = "Date/Time"
        '
        'dtSaleTime
        '
        Me.dtSaleTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtSaleTime.Location = New System.Drawing.Point(113, 15)
        Me.dtSaleTime.Name = "dtSaleTime"
        Me.dtSaleTime.Size = New System.Drawing.Size(90, 20)
        Me.dtSaleTime.TabIndex = 1
        Me.dtSaleTime.TabStop = False
        '
        'dtSaleDate
        '
        Me.dtSaleDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSaleDate.Location = New System.Drawing.Point(6, 15)
        Me.dtSaleDate.Name = "dtSaleDate"
        Me.dtSaleDate.Size = New System.Drawing.Size(100, 20)
        Me.dtSaleDate.TabIndex = 0
        Me.dtSaleDate.TabStop = False
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.UiCtrlScreenLock1)
        Me.GroupBox15.Controls.Add(Me.lblCopies)
        Me.GroupBox15.Controls.Add(Me.txtNoofCopies)
        Me.GroupBox15.Controls.Add(Me.btnSearchInvoice)
        Me.GroupBox15.Controls.Add(Me.chkPrintInvoice)
        Me.GroupBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox15.Location = New System.Drawing.Point(221, 420)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(147, 85)
        Me.GroupBox15.TabIndex = 6
        Me.GroupBox15.TabStop = False
        '
        'UiCtrlScreenLock1
        '
        Me.UiCtrlScreenLock1.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
        Me.UiCtrlScreenLock1.Location = New System.Drawing.Point(83, 44)
        Me.UiCtrlScreenLock1.Name = "UiCtrlScreenLock1"
        Me.UiCtrlScreenLock1.Size = New System.Drawing.Size(46, 37)
        Me.UiCtrlScreenLock1.TabIndex = 4
        Me.UiCtrlScreenLock1.TabStop = False
        Me.UiCtrlScreenLock1.Tag = "HideText"
        '
        'lblCopies
        '
        Me.lblCopies.Location = New System.Drawing.Point(6, 20)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(89, 15)
        Me.lblCopies.TabIndex = 1
        Me.lblCopies.Text = "No. Of Copies"
        '
        'txtNoofCopies
        '
        Me.txtNoofCopies.BackColor = System.Drawing.SystemColors.HotTrack
        Me.txtNoofCopies.Location = New System.Drawing.Point(109, 18)
        Me.txtNoofCopies.MaxLength = 3
        Me.txtNoofCopies.Name = "txtNoofCopies"
        Me.txtNoofCopies.Size = New System.Drawing.Size(32, 20)
        Me.txtNoofCopies.TabIndex = 2
        Me.txtNoofCopies.TabStop = False
        Me.txtNoofCopies.Tag = "IsRequired"
        '
        'btnSearchInvoice
        '
        Me.btnSearchInvoice.Location = New System.Drawing.Point(6, 44)
        Me.btnSearchInvoice.Name = "btnSearchInvoice"
        Me.btnSearchInvoice.Size = New System.Drawing.Size(68, 37)
        Me.btnSearchInvoice.TabIndex = 3
        Me.btnSearchInvoice.TabStop = False
        Me.btnSearchInvoice.Tag = ""
        Me.btnSearchInvoice.Text = "Search Bill"
        Me.btnSearchInvoice.UseVisualStyleBackColor = True
        '
        'chkPrintInvoice
        '
        Me.chkPrintInvoice.AutoSize = True
        Me.chkPrintInvoice.Location = New System.Drawing.Point(5, 0)
        Me.chkPrintInvoice.Name = "chkPrintInvoice"
        Me.chkPrintInvoice.Size = New System.Drawing.Size(63, 17)
        Me.chkPrintInvoice.TabIndex = 0
        Me.chkPrintInvoice.TabStop = False
        Me.chkPrintInvoice.Text = "Print Bill"
        Me.chkPrintInvoice.UseVisualStyleBackColor = True
        '
        'grpComments
        '
        Me.grpComments.Controls.Add(Me.txtComments)
        Me.grpComments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpComments.Location = New System.Drawing.Point(6, 420)
        Me.grpComments.Name = "grpComments"
        Me.grpComments.Size = New System.Drawing.Size(209, 86)
        Me.grpComments.TabIndex = 5
        Me.grpComments.TabStop = False
        Me.grpComments.Text = "Com&ments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(6, 14)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(197, 66)
        Me.txtComments.TabIndex = 0
        '
        'pnlLoaders
        '
        Me.pnlLoaders.Controls.Add(Me.lnkHideLoader)
        Me.pnlLoaders.Controls.Add(Me.btnSalesLoader)
        Me.pnlLoaders.Location = New System.Drawing.Point(726, 0)
        Me.pnlLoaders.Name = "pnlLoaders"
        Me.pnlLoaders.Size = New System.Drawing.Size(268, 155)
        Me.pnlLoaders.TabIndex = 51
        Me.pnlLoaders.Visible = False
        '
        'lnkHideLoader
        '
        Me.lnkHideLoader.AutoSize = True
        Me.lnkHideLoader.Location = New System.Drawing.Point(212, 9)
        Me.lnkHideLoader.Name = "lnkHideLoader"
        Me.lnkHideLoader.Size = New System.Drawing.Size(50, 13)
        Me.lnkHideLoader.TabIndex = 54
        Me.lnkHideLoader.TabStop = True
        Me.lnkHideLoader.Text = "<<< Hide"
        '
        'btnSalesLoader
        '
        Me.btnSalesLoader.Location = New System.Drawing.Point(64, 3)
        Me.btnSalesLoader.Name = "btnSalesLoader"
        Me.btnSalesLoader.Size = New System.Drawing.Size(134, 24)
        Me.btnSalesLoader.TabIndex = 52
        Me.btnSalesLoader.Text = "Load Sales"
        Me.btnSalesLoader.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Button1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button4)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button5)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button6)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button7)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button8)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button9)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button10)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button11)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button12)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(726, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(268, 155)
        Me.FlowLayoutPanel1.TabIndex = 54
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 43)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "<<"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(69, 3)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 43)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Button1"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(135, 3)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 43)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Button1"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(201, 3)
        Me.Button4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 43)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "Button1"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(3, 49)
        Me.Button5.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 43)
        Me.Button5.TabIndex = 0
        Me.Button5.Text = "Button1"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(69, 49)
        Me.Button6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 43)
        Me.Button6.TabIndex = 0
        Me.Button6.Text = "Button1"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(135, 49)
        Me.Button7.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 43)
        Me.Button7.TabIndex = 0
        Me.Button7.Text = "Button1"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(201, 49)
        Me.Button8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 43)
        Me.Button8.TabIndex = 0
        Me.Button8.Text = "Button1"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(3, 95)
        Me.Button9.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 43)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "Button1"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(69, 95)
        Me.Button10.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 43)
        Me.Button10.TabIndex = 0
        Me.Button10.Text = "Button1"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(135, 95)
        Me.Button11.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(60, 43)
        Me.Button11.TabIndex = 0
        Me.Button11.Text = "Button1"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(201, 95)
        Me.Button12.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 43)
        Me.Button12.TabIndex = 0
        Me.Button12.Text = ">>"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'TabSaleAndReturn
        '
        Me.TabSaleAndReturn.Controls.Add(Me.TabPgSaleAndReturn)
        Me.TabSaleAndReturn.Controls.Add(Me.TabPgSearch)
        Me.TabSaleAndReturn.Location = New System.Drawing.Point(0, 3)
        Me.TabSaleAndReturn.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSaleAndReturn.Name = "TabSaleAndReturn"
        Me.TabSaleAndReturn.Padding = New System.Drawing.Point(0, 0)
        Me.TabSaleAndReturn.SelectedIndex = 0
        Me.TabSaleAndReturn.Size = New System.Drawing.Size(1028, 546)
        Me.TabSaleAndReturn.TabIndex = 0
        Me.TabSaleAndReturn.TabStop = False
        '
        'SerialPort1
        '
        '
        'BackgroundWorker1
        '
        '
        'Timer1
        '
        '
        'mscCustomerDisplay
        '
        '
        'btnTouchScreen
        '
        Me.btnTouchScreen.Location = New System.Drawing.Point(913, -2)
        Me.btnTouchScreen.Name = "btnTouchScreen"
        Me.btnTouchScreen.Size = New System.Drawing.Size(89, 22)
        Me.btnTouchScreen.TabIndex = 52
        Me.btnTouchScreen.TabStop = False
        Me.btnTouchScreen.Text = "Change View"
        Me.btnTouchScreen.UseVisualStyleBackColor = True
        '
        'lnkLoader
        '
        Me.lnkLoader.AutoSize = True
        Me.lnkLoader.Location = New System.Drawing.Point(736, 3)
        Me.lnkLoader.Name = "lnkLoader"
        Me.lnkLoader.Size = New System.Drawing.Size(66, 13)
        Me.lnkLoader.TabIndex = 54
        Me.lnkLoader.TabStop = True
        Me.lnkLoader.Text = "Loaders >>>"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lnkSaveGridStructure
        '
        Me.lnkSaveGridStructure.AutoSize = True
        Me.lnkSaveGridStructure.Location = New System.Drawing.Point(807, 3)
        Me.lnkSaveGridStructure.Name = "lnkSaveGridStructure"
        Me.lnkSaveGridStructure.Size = New System.Drawing.Size(100, 13)
        Me.lnkSaveGridStructure.TabIndex = 55
        Me.lnkSaveGridStructure.TabStop = True
        Me.lnkSaveGridStructure.Text = "Save Grid Structure"
        '
        'frmNonPaymentTill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.btnHelpForKeys)
        Me.Controls.Add(Me.lnkSaveGridStructure)
        Me.Controls.Add(Me.lnkLoader)
        Me.Controls.Add(Me.btnTouchScreen)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSaleAndReturn)
        Me.KeyPreview = True
        Me.Name = "frmNonPaymentTill"
        Me.Text = "Non Payment Till (POS)"
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.grdSaleReturn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProductSKU.ResumeLayout(False)
        Me.grpProductSKU.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.grpSalePerson.ResumeLayout(False)
        Me.grpSalePerson.PerformLayout()
        Me.grpInvoiceNo.ResumeLayout(False)
        Me.grpInvoiceNo.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPgSearch.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgSaleAndReturn.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlGridSettings.ResumeLayout(False)
        Me.pnlGridSettings.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDateTime.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.grpComments.ResumeLayout(False)
        Me.grpComments.PerformLayout()
        Me.pnlLoaders.ResumeLayout(False)
        Me.pnlLoaders.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.TabSaleAndReturn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
