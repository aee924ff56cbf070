<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWarehouseTransfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWarehouseTransfer))
        Me.lblComments = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.dtpTransferDate = New System.Windows.Forms.DateTimePicker
        Me.lblTransferDate = New System.Windows.Forms.Label
        Me.tabPgRecords = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.grdAllRecord = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBarRecord = New Zenbevel.uiCtrlGridBar
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.chkViewAll = New System.Windows.Forms.CheckBox
        Me.grpAllDates = New System.Windows.Forms.GroupBox
        Me.chkAllDates = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpFirst = New System.Windows.Forms.DateTimePicker
        Me.TabTransfer = New System.Windows.Forms.TabControl
        Me.TabPgTransfer = New System.Windows.Forms.TabPage
        Me.grpSearchLoader = New System.Windows.Forms.GroupBox
        Me.btnCancelSearch = New System.Windows.Forms.Button
        Me.btnExecute = New System.Windows.Forms.Button
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkProductDetail = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdDtlRecord = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar = New Zenbevel.uiCtrlGridBar
        Me.gboxProduct = New System.Windows.Forms.GroupBox
        Me.btnCriteriaLoader = New System.Windows.Forms.Button
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.chkKeepFocus = New System.Windows.Forms.CheckBox
        Me.chkHoldProduct = New System.Windows.Forms.CheckBox
        Me.lblProduct = New System.Windows.Forms.Label
        Me.grpPrint = New System.Windows.Forms.GroupBox
        Me.btnPrintTransfer = New System.Windows.Forms.Button
        Me.chkProductPrice = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblTransferNo = New System.Windows.Forms.Label
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.tabPgRecords.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        CType(Me.grdAllRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        Me.grpAllDates.SuspendLayout()
        Me.TabTransfer.SuspendLayout()
        Me.TabPgTransfer.SuspendLayout()
        Me.grpSearchLoader.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdDtlRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxProduct.SuspendLayout()
        Me.grpPrint.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(358, 21)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(61, 16)
        Me.lblComments.TabIndex = 4
        Me.lblComments.Text = "Comments"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.dtpTransferDate)
        Me.GroupBox1.Controls.Add(Me.lblTransferDate)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(677, 67)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(425, 19)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(246, 39)
        Me.txtComments.TabIndex = 5
        '
        'dtpTransferDate
        '
        Me.dtpTransferDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpTransferDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTransferDate.Location = New System.Drawing.Point(102, 19)
        Me.dtpTransferDate.Name = "dtpTransferDate"
        Me.dtpTransferDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpTransferDate.TabIndex = 1
        '
        'lblTransferDate
        '
        Me.lblTransferDate.Location = New System.Drawing.Point(6, 22)
        Me.lblTransferDate.Name = "lblTransferDate"
        Me.lblTransferDate.Size = New System.Drawing.Size(77, 15)
        Me.lblTransferDate.TabIndex = 0
        Me.lblTransferDate.Text = "Transfer Date"
        '
        'tabPgRecords
        '
        Me.tabPgRecords.Controls.Add(Me.GroupBox17)
        Me.tabPgRecords.Controls.Add(Me.GroupBox15)
        Me.tabPgRecords.Location = New System.Drawing.Point(4, 22)
        Me.tabPgRecords.Name = "tabPgRecords"
        Me.tabPgRecords.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgRecords.Size = New System.Drawing.Size(1020, 522)
        Me.tabPgRecords.TabIndex = 1
        Me.tabPgRecords.Text = "Records"
        Me.tabPgRecords.UseVisualStyleBackColor = True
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
        Me.grdAllRecord.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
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
        Me.chkViewAll.Checked = True
        Me.chkViewAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkViewAll.Location = New System.Drawing.Point(937, 60)
        Me.chkViewAll.Name = "chkViewAll"
        Me.chkViewAll.Size = New System.Drawing.Size(63, 17)
        Me.chkViewAll.TabIndex = 2
        Me.chkViewAll.Text = "View All"
        Me.chkViewAll.UseVisualStyleBackColor = True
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
        Me.grpAllDates.Location = New System.Drawing.Point(6, 11)
        Me.grpAllDates.Name = "grpAllDates"
        Me.grpAllDates.Size = New System.Drawing.Size(291, 66)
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
        Me.Label3.Location = New System.Drawing.Point(139, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "_"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(169, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "End Date"
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = "dd/MMM/yyyy"
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(172, 36)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(113, 20)
        Me.dtpEnd.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "First Date"
        '
        'dtpFirst
        '
        Me.dtpFirst.CustomFormat = "dd/MMM/yyyy"
        Me.dtpFirst.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFirst.Location = New System.Drawing.Point(6, 36)
        Me.dtpFirst.Name = "dtpFirst"
        Me.dtpFirst.Size = New System.Drawing.Size(113, 20)
        Me.dtpFirst.TabIndex = 2
        '
        'TabTransfer
        '
        Me.TabTransfer.Controls.Add(Me.TabPgTransfer)
        Me.TabTransfer.Controls.Add(Me.tabPgRecords)
        Me.TabTransfer.Location = New System.Drawing.Point(1, 0)
        Me.TabTransfer.Margin = New System.Windows.Forms.Padding(0)
        Me.TabTransfer.Name = "TabTransfer"
        Me.TabTransfer.Padding = New System.Drawing.Point(0, 0)
        Me.TabTransfer.SelectedIndex = 0
        Me.TabTransfer.Size = New System.Drawing.Size(1028, 548)
        Me.TabTransfer.TabIndex = 0
        '
        'TabPgTransfer
        '
        Me.TabPgTransfer.Controls.Add(Me.grpSearchLoader)
        Me.TabPgTransfer.Controls.Add(Me.GroupBox3)
        Me.TabPgTransfer.Controls.Add(Me.GroupBox2)
        Me.TabPgTransfer.Controls.Add(Me.gboxProduct)
        Me.TabPgTransfer.Controls.Add(Me.grpPrint)
        Me.TabPgTransfer.Controls.Add(Me.GroupBox4)
        Me.TabPgTransfer.Controls.Add(Me.GroupBox1)
        Me.TabPgTransfer.Location = New System.Drawing.Point(4, 22)
        Me.TabPgTransfer.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgTransfer.Name = "TabPgTransfer"
        Me.TabPgTransfer.Size = New System.Drawing.Size(1020, 522)
        Me.TabPgTransfer.TabIndex = 0
        Me.TabPgTransfer.Text = "Transfer"
        Me.TabPgTransfer.UseVisualStyleBackColor = True
        '
        'grpSearchLoader
        '
        Me.grpSearchLoader.Controls.Add(Me.btnCancelSearch)
        Me.grpSearchLoader.Controls.Add(Me.btnExecute)
        Me.grpSearchLoader.Controls.Add(Me.ctrlProductSelection)
        Me.grpSearchLoader.Location = New System.Drawing.Point(102, 137)
        Me.grpSearchLoader.Name = "grpSearchLoader"
        Me.grpSearchLoader.Size = New System.Drawing.Size(766, 367)
        Me.grpSearchLoader.TabIndex = 26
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
        Me.btnExecute.Location = New System.Drawing.Point(646, 15)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(48, 48)
        Me.btnExecute.TabIndex = 9
        Me.btnExecute.Tag = "HideText"
        Me.btnExecute.Text = " "
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlProductSelection.Location = New System.Drawing.Point(3, 16)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(760, 348)
        Me.ctrlProductSelection.TabIndex = 0
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkProductDetail)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(854, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 54)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(12, 23)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(136, 17)
        Me.chkProductDetail.TabIndex = 0
        Me.chkProductDetail.Text = "Show Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdDtlRecord)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(12, 146)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 369)
        Me.GroupBox2.TabIndex = 3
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
        Me.grdDtlRecord.Size = New System.Drawing.Size(982, 322)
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
        Me.gboxProduct.Controls.Add(Me.btnCriteriaLoader)
        Me.gboxProduct.Controls.Add(Me.uiCtrlProductCode)
        Me.gboxProduct.Controls.Add(Me.chkKeepFocus)
        Me.gboxProduct.Controls.Add(Me.chkHoldProduct)
        Me.gboxProduct.Controls.Add(Me.lblProduct)
        Me.gboxProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gboxProduct.Location = New System.Drawing.Point(12, 78)
        Me.gboxProduct.Name = "gboxProduct"
        Me.gboxProduct.Size = New System.Drawing.Size(677, 60)
        Me.gboxProduct.TabIndex = 1
        Me.gboxProduct.TabStop = False
        '
        'btnCriteriaLoader
        '
        Me.btnCriteriaLoader.Image = CType(resources.GetObject("btnCriteriaLoader.Image"), System.Drawing.Image)
        Me.btnCriteriaLoader.Location = New System.Drawing.Point(633, 17)
        Me.btnCriteriaLoader.Name = "btnCriteriaLoader"
        Me.btnCriteriaLoader.Size = New System.Drawing.Size(38, 34)
        Me.btnCriteriaLoader.TabIndex = 20
        Me.btnCriteriaLoader.Tag = "HideText"
        Me.btnCriteriaLoader.UseVisualStyleBackColor = True
        '
        'uiCtrlProductCode
        '
        Me.uiCtrlProductCode.AllowHold = False
        Me.uiCtrlProductCode.AllowiWeightBarCodeScanning = False
        Me.uiCtrlProductCode.ApplyLineItemFilter = False
        Me.uiCtrlProductCode.ClearAfterSelection = True
        Me.uiCtrlProductCode.CombinitionCode = ""
        Me.uiCtrlProductCode.CombinitionID = CType(0, Long)
        Me.uiCtrlProductCode.CombinitionName = ""
        Me.uiCtrlProductCode.CostPrice = 0
        Me.uiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.uiCtrlProductCode.EditMask = Nothing
        Me.uiCtrlProductCode.FilterByLineItemCombo = Nothing
        Me.uiCtrlProductCode.IsNewRecord = False
        Me.uiCtrlProductCode.KeepFocus = False
        Me.uiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.uiCtrlProductCode.LineItemID = CType(0, Long)
        Me.uiCtrlProductCode.LineItemName = ""
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(88, 24)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = False
        Me.uiCtrlProductCode.Price = 0
        Me.uiCtrlProductCode.ProductCode = ""
        Me.uiCtrlProductCode.ProductCombinitionID = CType(0, Long)
        Me.uiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductID = CType(0, Long)
        Me.uiCtrlProductCode.ProductItemID = CType(0, Long)
        Me.uiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.uiCtrlProductCode.SessionQty = 0
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(235, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = CType(0, Long)
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.uiCtrlProductCode.Stock = 0
        Me.uiCtrlProductCode.TabIndex = 1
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
        Me.chkKeepFocus.Location = New System.Drawing.Point(494, 26)
        Me.chkKeepFocus.Name = "chkKeepFocus"
        Me.chkKeepFocus.Size = New System.Drawing.Size(83, 17)
        Me.chkKeepFocus.TabIndex = 3
        Me.chkKeepFocus.Text = "Keep Focus"
        Me.chkKeepFocus.UseVisualStyleBackColor = True
        '
        'chkHoldProduct
        '
        Me.chkHoldProduct.AutoSize = True
        Me.chkHoldProduct.Location = New System.Drawing.Point(352, 26)
        Me.chkHoldProduct.Name = "chkHoldProduct"
        Me.chkHoldProduct.Size = New System.Drawing.Size(113, 17)
        Me.chkHoldProduct.TabIndex = 2
        Me.chkHoldProduct.Text = "Hold Product Help"
        Me.chkHoldProduct.UseVisualStyleBackColor = True
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(5, 27)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(77, 15)
        Me.lblProduct.TabIndex = 0
        Me.lblProduct.Text = "Product Code"
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.btnPrintTransfer)
        Me.grpPrint.Controls.Add(Me.chkProductPrice)
        Me.grpPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpPrint.Location = New System.Drawing.Point(695, 66)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(313, 72)
        Me.grpPrint.TabIndex = 0
        Me.grpPrint.TabStop = False
        '
        'btnPrintTransfer
        '
        Me.btnPrintTransfer.Location = New System.Drawing.Point(247, 15)
        Me.btnPrintTransfer.Name = "btnPrintTransfer"
        Me.btnPrintTransfer.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintTransfer.TabIndex = 1
        Me.btnPrintTransfer.Tag = "HideText"
        Me.btnPrintTransfer.Text = " "
        Me.btnPrintTransfer.UseVisualStyleBackColor = True
        '
        'chkProductPrice
        '
        Me.chkProductPrice.Location = New System.Drawing.Point(10, 32)
        Me.chkProductPrice.Name = "chkProductPrice"
        Me.chkProductPrice.Size = New System.Drawing.Size(149, 19)
        Me.chkProductPrice.TabIndex = 0
        Me.chkProductPrice.Text = "Print Product Price"
        Me.chkProductPrice.UseVisualStyleBackColor = True
        Me.chkProductPrice.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblTransferNo)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(695, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(153, 54)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Transfer No."
        '
        'lblTransferNo
        '
        Me.lblTransferNo.Location = New System.Drawing.Point(7, 23)
        Me.lblTransferNo.Name = "lblTransferNo"
        Me.lblTransferNo.Size = New System.Drawing.Size(140, 17)
        Me.lblTransferNo.TabIndex = 0
        Me.lblTransferNo.Text = "0"
        Me.lblTransferNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Panel1.Location = New System.Drawing.Point(0, 548)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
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
        'frmWarehouseTransfer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.TabTransfer)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmWarehouseTransfer"
        Me.Text = "Warehouse Transfer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabPgRecords.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.grdAllRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.grpAllDates.ResumeLayout(False)
        Me.grpAllDates.PerformLayout()
        Me.TabTransfer.ResumeLayout(False)
        Me.TabPgTransfer.ResumeLayout(False)
        Me.grpSearchLoader.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdDtlRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxProduct.ResumeLayout(False)
        Me.gboxProduct.PerformLayout()
        Me.grpPrint.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents dtpTransferDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTransferDate As System.Windows.Forms.Label
    Friend WithEvents tabPgRecords As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecord As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBarRecord As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents chkViewAll As System.Windows.Forms.CheckBox
    Friend WithEvents grpAllDates As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllDates As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFirst As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabTransfer As System.Windows.Forms.TabControl
    Friend WithEvents TabPgTransfer As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdDtlRecord As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar As Zenbevel.uiCtrlGridBar
    Friend WithEvents gboxProduct As System.Windows.Forms.GroupBox
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrintTransfer As System.Windows.Forms.Button
    Friend WithEvents chkProductPrice As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTransferNo As System.Windows.Forms.Label
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents uiCtrlProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents chkKeepFocus As System.Windows.Forms.CheckBox
    Friend WithEvents chkHoldProduct As System.Windows.Forms.CheckBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents btnCriteriaLoader As System.Windows.Forms.Button
    Friend WithEvents grpSearchLoader As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelSearch As System.Windows.Forms.Button
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
End Class
