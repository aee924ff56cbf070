Partial Class frmDiscounts
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabDiscount = New System.Windows.Forms.TabControl()
        Me.TabPgDiscount = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpProducts = New System.Windows.Forms.GroupBox()
        Me.btnLoadProducts = New System.Windows.Forms.Button()
        Me.chkSelectAllProdinGrid = New System.Windows.Forms.CheckBox()
        Me.btnCloseGrid = New System.Windows.Forms.Button()
        Me.grpProdCtrlContainer = New System.Windows.Forms.GroupBox()
        Me.btnProductCancel = New System.Windows.Forms.Button()
        Me.btnProductExecute = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnProductsQriteria = New System.Windows.Forms.Button()
        Me.grdProducts = New Janus.Windows.GridEX.GridEX()
        Me.grpMultipleMemberSearch = New System.Windows.Forms.GroupBox()
        Me.grpShop = New System.Windows.Forms.GroupBox()
        Me.ChkAllShops = New System.Windows.Forms.CheckBox()
        Me.grdShops = New Janus.Windows.GridEX.GridEX()
        Me.btnCloseShopList = New System.Windows.Forms.Button()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.grpDays = New System.Windows.Forms.GroupBox()
        Me.grdDaysSelection = New Janus.Windows.GridEX.GridEX()
        Me.btnCloseDaysList = New System.Windows.Forms.Button()
        Me.ChkDiscCategory = New System.Windows.Forms.CheckBox()
        Me.lblMultiTask = New System.Windows.Forms.Label()
        Me.txtMultiTask = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.optSelectedSale = New System.Windows.Forms.RadioButton()
        Me.optAllSale = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.optSelectedShops = New System.Windows.Forms.RadioButton()
        Me.btnSelectedShops = New System.Windows.Forms.Button()
        Me.optAllShops = New System.Windows.Forms.RadioButton()
        Me.grpProdContainer = New System.Windows.Forms.GroupBox()
        Me.optSelectedProducts = New System.Windows.Forms.RadioButton()
        Me.btnSelectedProducts = New System.Windows.Forms.Button()
        Me.optAllProducts = New System.Windows.Forms.RadioButton()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblSortOrder = New System.Windows.Forms.Label()
        Me.txtSortOrder = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSelectedDays = New System.Windows.Forms.Button()
        Me.optSelectedDays = New System.Windows.Forms.RadioButton()
        Me.optAllDays = New System.Windows.Forms.RadioButton()
        Me.lblSelectedDays = New System.Windows.Forms.Label()
        Me.lblAllDays = New System.Windows.Forms.Label()
        Me.cboChargeTo = New System.Windows.Forms.ComboBox()
        Me.lblChargeTo = New System.Windows.Forms.Label()
        Me.lblPercentage = New System.Windows.Forms.Label()
        Me.txtDiscPer = New System.Windows.Forms.TextBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDiscEndDate = New System.Windows.Forms.Label()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDiscStartDate = New System.Windows.Forms.Label()
        Me.cboDiscountType = New System.Windows.Forms.ComboBox()
        Me.lblDiscType = New System.Windows.Forms.Label()
        Me.lblDiscName = New System.Windows.Forms.Label()
        Me.txtDiscName = New System.Windows.Forms.TextBox()
        Me.grpAvaliableRange = New System.Windows.Forms.GroupBox()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.chkAllTimes = New System.Windows.Forms.CheckBox()
        Me.lblStartTime = New System.Windows.Forms.Label()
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria()
        Me.UiCtrlProductCode = New Zenbevel.uiCtrlProductCode()
        Me.UiCtrlGridBarProduct = New Zenbevel.uiCtrlGridBar()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.TabDiscount.SuspendLayout()
        Me.TabPgDiscount.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpProducts.SuspendLayout()
        Me.grpProdCtrlContainer.SuspendLayout()
        CType(Me.grdProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMultipleMemberSearch.SuspendLayout()
        Me.grpShop.SuspendLayout()
        CType(Me.grdShops, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDays.SuspendLayout()
        CType(Me.grdDaysSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.grpProdContainer.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpAvaliableRange.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabDiscount
        '
        Me.TabDiscount.Controls.Add(Me.TabPgDiscount)
        Me.TabDiscount.Location = New System.Drawing.Point(2, 1)
        Me.TabDiscount.Margin = New System.Windows.Forms.Padding(0)
        Me.TabDiscount.Name = "TabDiscount"
        Me.TabDiscount.Padding = New System.Drawing.Point(0, 0)
        Me.TabDiscount.SelectedIndex = 0
        Me.TabDiscount.Size = New System.Drawing.Size(1028, 556)
        Me.TabDiscount.TabIndex = 1
        '
        'TabPgDiscount
        '
        Me.TabPgDiscount.Controls.Add(Me.GroupBox1)
        Me.TabPgDiscount.Location = New System.Drawing.Point(4, 22)
        Me.TabPgDiscount.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgDiscount.Name = "TabPgDiscount"
        Me.TabPgDiscount.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgDiscount.TabIndex = 0
        Me.TabPgDiscount.Text = "Discount"
        Me.TabPgDiscount.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpProducts)
        Me.GroupBox1.Controls.Add(Me.grpMultipleMemberSearch)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1010, 524)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpProducts
        '
        Me.grpProducts.BackColor = System.Drawing.Color.Gray
        Me.grpProducts.Controls.Add(Me.btnLoadProducts)
        Me.grpProducts.Controls.Add(Me.chkSelectAllProdinGrid)
        Me.grpProducts.Controls.Add(Me.btnCloseGrid)
        Me.grpProducts.Controls.Add(Me.grpProdCtrlContainer)
        Me.grpProducts.Controls.Add(Me.UiCtrlProductCode)
        Me.grpProducts.Controls.Add(Me.btnClear)
        Me.grpProducts.Controls.Add(Me.btnProductsQriteria)
        Me.grpProducts.Controls.Add(Me.UiCtrlGridBarProduct)
        Me.grpProducts.Controls.Add(Me.grdProducts)
        Me.grpProducts.Location = New System.Drawing.Point(197, 11)
        Me.grpProducts.Name = "grpProducts"
        Me.grpProducts.Size = New System.Drawing.Size(806, 501)
        Me.grpProducts.TabIndex = 36
        Me.grpProducts.TabStop = False
        Me.grpProducts.Visible = False
        '
        'btnLoadProducts
        '
        Me.btnLoadProducts.Location = New System.Drawing.Point(607, 14)
        Me.btnLoadProducts.Name = "btnLoadProducts"
        Me.btnLoadProducts.Size = New System.Drawing.Size(94, 23)
        Me.btnLoadProducts.TabIndex = 41
        Me.btnLoadProducts.Text = "Load Products"
        Me.btnLoadProducts.UseVisualStyleBackColor = True
        '
        'chkSelectAllProdinGrid
        '
        Me.chkSelectAllProdinGrid.AutoSize = True
        Me.chkSelectAllProdinGrid.Location = New System.Drawing.Point(155, 18)
        Me.chkSelectAllProdinGrid.Name = "chkSelectAllProdinGrid"
        Me.chkSelectAllProdinGrid.Size = New System.Drawing.Size(37, 17)
        Me.chkSelectAllProdinGrid.TabIndex = 39
        Me.chkSelectAllProdinGrid.Text = "All"
        Me.chkSelectAllProdinGrid.UseVisualStyleBackColor = True
        '
        'btnCloseGrid
        '
        Me.btnCloseGrid.Location = New System.Drawing.Point(701, 14)
        Me.btnCloseGrid.Name = "btnCloseGrid"
        Me.btnCloseGrid.Size = New System.Drawing.Size(97, 22)
        Me.btnCloseGrid.TabIndex = 38
        Me.btnCloseGrid.Tag = ""
        Me.btnCloseGrid.Text = "Close Grid"
        Me.btnCloseGrid.UseVisualStyleBackColor = True
        '
        'grpProdCtrlContainer
        '
        Me.grpProdCtrlContainer.Controls.Add(Me.btnProductCancel)
        Me.grpProdCtrlContainer.Controls.Add(Me.btnProductExecute)
        Me.grpProdCtrlContainer.Controls.Add(Me.ctrlProductSelection)
        Me.grpProdCtrlContainer.Location = New System.Drawing.Point(8, 40)
        Me.grpProdCtrlContainer.Name = "grpProdCtrlContainer"
        Me.grpProdCtrlContainer.Size = New System.Drawing.Size(788, 451)
        Me.grpProdCtrlContainer.TabIndex = 37
        Me.grpProdCtrlContainer.TabStop = False
        '
        'btnProductCancel
        '
        Me.btnProductCancel.Location = New System.Drawing.Point(582, 31)
        Me.btnProductCancel.Name = "btnProductCancel"
        Me.btnProductCancel.Size = New System.Drawing.Size(85, 22)
        Me.btnProductCancel.TabIndex = 35
        Me.btnProductCancel.Tag = ""
        Me.btnProductCancel.Text = "Cancel"
        Me.btnProductCancel.UseVisualStyleBackColor = True
        '
        'btnProductExecute
        '
        Me.btnProductExecute.Location = New System.Drawing.Point(673, 31)
        Me.btnProductExecute.Name = "btnProductExecute"
        Me.btnProductExecute.Size = New System.Drawing.Size(85, 22)
        Me.btnProductExecute.TabIndex = 34
        Me.btnProductExecute.Tag = ""
        Me.btnProductExecute.Text = "Execute"
        Me.btnProductExecute.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(530, 14)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(77, 22)
        Me.btnClear.TabIndex = 34
        Me.btnClear.Tag = ""
        Me.btnClear.Text = "Clear Grid"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnProductsQriteria
        '
        Me.btnProductsQriteria.Location = New System.Drawing.Point(433, 14)
        Me.btnProductsQriteria.Name = "btnProductsQriteria"
        Me.btnProductsQriteria.Size = New System.Drawing.Size(97, 22)
        Me.btnProductsQriteria.TabIndex = 32
        Me.btnProductsQriteria.Tag = ""
        Me.btnProductsQriteria.Text = "Select Product"
        Me.btnProductsQriteria.UseVisualStyleBackColor = True
        '
        'grdProducts
        '
        Me.grdProducts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdProducts.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdProducts.EmptyRows = True
        Me.grdProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdProducts.GroupByBoxVisible = False
        Me.grdProducts.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdProducts.Location = New System.Drawing.Point(4, 37)
        Me.grdProducts.Name = "grdProducts"
        Me.grdProducts.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdProducts.Size = New System.Drawing.Size(796, 458)
        Me.grdProducts.TabIndex = 28
        Me.grdProducts.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdProducts.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'grpMultipleMemberSearch
        '
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpShop)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grdAllRecords)
        Me.grpMultipleMemberSearch.Controls.Add(Me.UiCtrlGridBar1)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpDays)
        Me.grpMultipleMemberSearch.Controls.Add(Me.ChkDiscCategory)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblMultiTask)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtMultiTask)
        Me.grpMultipleMemberSearch.Controls.Add(Me.GroupBox3)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblComments)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtComments)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblSortOrder)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtSortOrder)
        Me.grpMultipleMemberSearch.Controls.Add(Me.GroupBox2)
        Me.grpMultipleMemberSearch.Controls.Add(Me.cboChargeTo)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblChargeTo)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblPercentage)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtDiscPer)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblCode)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtCode)
        Me.grpMultipleMemberSearch.Controls.Add(Me.dtpStartDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblDiscEndDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.dtpEndDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblDiscStartDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.cboDiscountType)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblDiscType)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblDiscName)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtDiscName)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpAvaliableRange)
        Me.grpMultipleMemberSearch.Location = New System.Drawing.Point(6, 8)
        Me.grpMultipleMemberSearch.Name = "grpMultipleMemberSearch"
        Me.grpMultipleMemberSearch.Size = New System.Drawing.Size(998, 513)
        Me.grpMultipleMemberSearch.TabIndex = 0
        Me.grpMultipleMemberSearch.TabStop = False
        '
        'grpShop
        '
        Me.grpShop.Controls.Add(Me.ChkAllShops)
        Me.grpShop.Controls.Add(Me.grdShops)
        Me.grpShop.Controls.Add(Me.btnCloseShopList)
        Me.grpShop.Location = New System.Drawing.Point(639, 65)
        Me.grpShop.Name = "grpShop"
        Me.grpShop.Size = New System.Drawing.Size(353, 247)
        Me.grpShop.TabIndex = 36
        Me.grpShop.TabStop = False
        Me.grpShop.Visible = False
        '
        'ChkAllShops
        '
        Me.ChkAllShops.AutoSize = True
        Me.ChkAllShops.Location = New System.Drawing.Point(42, 44)
        Me.ChkAllShops.Name = "ChkAllShops"
        Me.ChkAllShops.Size = New System.Drawing.Size(15, 14)
        Me.ChkAllShops.TabIndex = 30
        Me.ChkAllShops.UseVisualStyleBackColor = True
        '
        'grdShops
        '
        Me.grdShops.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdShops.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdShops.EmptyRows = True
        Me.grdShops.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdShops.GroupByBoxVisible = False
        Me.grdShops.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdShops.Location = New System.Drawing.Point(5, 40)
        Me.grdShops.Name = "grdShops"
        Me.grdShops.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdShops.Size = New System.Drawing.Size(342, 174)
        Me.grdShops.TabIndex = 29
        Me.grdShops.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdShops.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnCloseShopList
        '
        Me.btnCloseShopList.Location = New System.Drawing.Point(265, 219)
        Me.btnCloseShopList.Name = "btnCloseShopList"
        Me.btnCloseShopList.Size = New System.Drawing.Size(82, 21)
        Me.btnCloseShopList.TabIndex = 29
        Me.btnCloseShopList.Tag = ""
        Me.btnCloseShopList.Text = "Close List"
        Me.btnCloseShopList.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(8, 258)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(987, 249)
        Me.grdAllRecords.TabIndex = 38
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'grpDays
        '
        Me.grpDays.Controls.Add(Me.grdDaysSelection)
        Me.grpDays.Controls.Add(Me.btnCloseDaysList)
        Me.grpDays.Location = New System.Drawing.Point(395, 65)
        Me.grpDays.Name = "grpDays"
        Me.grpDays.Size = New System.Drawing.Size(142, 160)
        Me.grpDays.TabIndex = 37
        Me.grpDays.TabStop = False
        Me.grpDays.Visible = False
        '
        'grdDaysSelection
        '
        Me.grdDaysSelection.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdDaysSelection.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdDaysSelection.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDaysSelection.EmptyRows = True
        Me.grdDaysSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDaysSelection.GroupByBoxVisible = False
        Me.grdDaysSelection.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDaysSelection.Location = New System.Drawing.Point(4, 11)
        Me.grdDaysSelection.Name = "grdDaysSelection"
        Me.grdDaysSelection.ScrollBars = Janus.Windows.GridEX.ScrollBars.None
        Me.grdDaysSelection.Size = New System.Drawing.Size(133, 123)
        Me.grdDaysSelection.TabIndex = 20
        Me.grdDaysSelection.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'btnCloseDaysList
        '
        Me.btnCloseDaysList.Location = New System.Drawing.Point(52, 136)
        Me.btnCloseDaysList.Name = "btnCloseDaysList"
        Me.btnCloseDaysList.Size = New System.Drawing.Size(88, 22)
        Me.btnCloseDaysList.TabIndex = 31
        Me.btnCloseDaysList.Tag = ""
        Me.btnCloseDaysList.Text = "Close List"
        Me.btnCloseDaysList.UseVisualStyleBackColor = True
        '
        'ChkDiscCategory
        '
        Me.ChkDiscCategory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDiscCategory.Location = New System.Drawing.Point(455, 122)
        Me.ChkDiscCategory.Name = "ChkDiscCategory"
        Me.ChkDiscCategory.Size = New System.Drawing.Size(99, 17)
        Me.ChkDiscCategory.TabIndex = 19
        Me.ChkDiscCategory.Text = "Clearance Sale"
        Me.ChkDiscCategory.UseVisualStyleBackColor = True
        '
        'lblMultiTask
        '
        Me.lblMultiTask.Location = New System.Drawing.Point(8, 200)
        Me.lblMultiTask.Name = "lblMultiTask"
        Me.lblMultiTask.Size = New System.Drawing.Size(79, 15)
        Me.lblMultiTask.TabIndex = 14
        Me.lblMultiTask.Text = "Any Caption"
        '
        'txtMultiTask
        '
        Me.txtMultiTask.Location = New System.Drawing.Point(124, 197)
        Me.txtMultiTask.MaxLength = 7
        Me.txtMultiTask.Name = "txtMultiTask"
        Me.txtMultiTask.Size = New System.Drawing.Size(126, 20)
        Me.txtMultiTask.TabIndex = 15
        Me.txtMultiTask.Tag = "IsRequired"
        Me.txtMultiTask.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.grpProdContainer)
        Me.GroupBox3.Location = New System.Drawing.Point(438, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(280, 98)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.optSelectedSale)
        Me.GroupBox6.Controls.Add(Me.optAllSale)
        Me.GroupBox6.Location = New System.Drawing.Point(4, 65)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(270, 29)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'optSelectedSale
        '
        Me.optSelectedSale.Location = New System.Drawing.Point(120, 10)
        Me.optSelectedSale.Name = "optSelectedSale"
        Me.optSelectedSale.Size = New System.Drawing.Size(113, 17)
        Me.optSelectedSale.TabIndex = 1
        Me.optSelectedSale.TabStop = True
        Me.optSelectedSale.Text = "Selected Sale"
        Me.optSelectedSale.UseVisualStyleBackColor = True
        '
        'optAllSale
        '
        Me.optAllSale.Location = New System.Drawing.Point(7, 8)
        Me.optAllSale.Name = "optAllSale"
        Me.optAllSale.Size = New System.Drawing.Size(103, 17)
        Me.optAllSale.TabIndex = 0
        Me.optAllSale.TabStop = True
        Me.optAllSale.Text = "All Sale"
        Me.optAllSale.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.optSelectedShops)
        Me.GroupBox5.Controls.Add(Me.btnSelectedShops)
        Me.GroupBox5.Controls.Add(Me.optAllShops)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 36)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(270, 29)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'optSelectedShops
        '
        Me.optSelectedShops.Location = New System.Drawing.Point(120, 8)
        Me.optSelectedShops.Name = "optSelectedShops"
        Me.optSelectedShops.Size = New System.Drawing.Size(110, 17)
        Me.optSelectedShops.TabIndex = 0
        Me.optSelectedShops.TabStop = True
        Me.optSelectedShops.Text = "Selected Shops"
        Me.optSelectedShops.UseVisualStyleBackColor = True
        '
        'btnSelectedShops
        '
        Me.btnSelectedShops.Location = New System.Drawing.Point(236, 7)
        Me.btnSelectedShops.Name = "btnSelectedShops"
        Me.btnSelectedShops.Size = New System.Drawing.Size(30, 19)
        Me.btnSelectedShops.TabIndex = 14
        Me.btnSelectedShops.Tag = "HideText"
        Me.btnSelectedShops.Text = "..."
        Me.btnSelectedShops.UseVisualStyleBackColor = True
        '
        'optAllShops
        '
        Me.optAllShops.Location = New System.Drawing.Point(7, 8)
        Me.optAllShops.Name = "optAllShops"
        Me.optAllShops.Size = New System.Drawing.Size(103, 17)
        Me.optAllShops.TabIndex = 2
        Me.optAllShops.TabStop = True
        Me.optAllShops.Text = "All Shops"
        Me.optAllShops.UseVisualStyleBackColor = True
        '
        'grpProdContainer
        '
        Me.grpProdContainer.Controls.Add(Me.optSelectedProducts)
        Me.grpProdContainer.Controls.Add(Me.btnSelectedProducts)
        Me.grpProdContainer.Controls.Add(Me.optAllProducts)
        Me.grpProdContainer.Location = New System.Drawing.Point(4, 7)
        Me.grpProdContainer.Name = "grpProdContainer"
        Me.grpProdContainer.Size = New System.Drawing.Size(270, 29)
        Me.grpProdContainer.TabIndex = 0
        Me.grpProdContainer.TabStop = False
        '
        'optSelectedProducts
        '
        Me.optSelectedProducts.Location = New System.Drawing.Point(120, 10)
        Me.optSelectedProducts.Name = "optSelectedProducts"
        Me.optSelectedProducts.Size = New System.Drawing.Size(113, 17)
        Me.optSelectedProducts.TabIndex = 1
        Me.optSelectedProducts.TabStop = True
        Me.optSelectedProducts.Text = "Selected Products"
        Me.optSelectedProducts.UseVisualStyleBackColor = True
        '
        'btnSelectedProducts
        '
        Me.btnSelectedProducts.Location = New System.Drawing.Point(235, 9)
        Me.btnSelectedProducts.Name = "btnSelectedProducts"
        Me.btnSelectedProducts.Size = New System.Drawing.Size(30, 19)
        Me.btnSelectedProducts.TabIndex = 13
        Me.btnSelectedProducts.Tag = "HideText"
        Me.btnSelectedProducts.Text = "..."
        Me.btnSelectedProducts.UseVisualStyleBackColor = True
        '
        'optAllProducts
        '
        Me.optAllProducts.Location = New System.Drawing.Point(7, 10)
        Me.optAllProducts.Name = "optAllProducts"
        Me.optAllProducts.Size = New System.Drawing.Size(103, 17)
        Me.optAllProducts.TabIndex = 0
        Me.optAllProducts.TabStop = True
        Me.optAllProducts.Text = "All Products"
        Me.optAllProducts.UseVisualStyleBackColor = True
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(265, 154)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(66, 15)
        Me.lblComments.TabIndex = 22
        Me.lblComments.Text = "Comments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(332, 153)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(386, 62)
        Me.txtComments.TabIndex = 23
        Me.txtComments.Tag = ""
        '
        'lblSortOrder
        '
        Me.lblSortOrder.Location = New System.Drawing.Point(601, 123)
        Me.lblSortOrder.Name = "lblSortOrder"
        Me.lblSortOrder.Size = New System.Drawing.Size(60, 15)
        Me.lblSortOrder.TabIndex = 20
        Me.lblSortOrder.Text = "Sort Order"
        '
        'txtSortOrder
        '
        Me.txtSortOrder.Location = New System.Drawing.Point(661, 120)
        Me.txtSortOrder.MaxLength = 3
        Me.txtSortOrder.Name = "txtSortOrder"
        Me.txtSortOrder.Size = New System.Drawing.Size(56, 20)
        Me.txtSortOrder.TabIndex = 21
        Me.txtSortOrder.Tag = ""
        Me.txtSortOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSelectedDays)
        Me.GroupBox2.Controls.Add(Me.optSelectedDays)
        Me.GroupBox2.Controls.Add(Me.optAllDays)
        Me.GroupBox2.Controls.Add(Me.lblSelectedDays)
        Me.GroupBox2.Controls.Add(Me.lblAllDays)
        Me.GroupBox2.Location = New System.Drawing.Point(259, 79)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(173, 61)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'btnSelectedDays
        '
        Me.btnSelectedDays.Enabled = False
        Me.btnSelectedDays.Location = New System.Drawing.Point(133, 36)
        Me.btnSelectedDays.Name = "btnSelectedDays"
        Me.btnSelectedDays.Size = New System.Drawing.Size(30, 19)
        Me.btnSelectedDays.TabIndex = 4
        Me.btnSelectedDays.Tag = "HideText"
        Me.btnSelectedDays.Text = "..."
        Me.btnSelectedDays.UseVisualStyleBackColor = True
        '
        'optSelectedDays
        '
        Me.optSelectedDays.AutoSize = True
        Me.optSelectedDays.Location = New System.Drawing.Point(110, 39)
        Me.optSelectedDays.Name = "optSelectedDays"
        Me.optSelectedDays.Size = New System.Drawing.Size(14, 13)
        Me.optSelectedDays.TabIndex = 3
        Me.optSelectedDays.TabStop = True
        Me.optSelectedDays.UseVisualStyleBackColor = True
        '
        'optAllDays
        '
        Me.optAllDays.AutoSize = True
        Me.optAllDays.Location = New System.Drawing.Point(110, 15)
        Me.optAllDays.Name = "optAllDays"
        Me.optAllDays.Size = New System.Drawing.Size(14, 13)
        Me.optAllDays.TabIndex = 1
        Me.optAllDays.TabStop = True
        Me.optAllDays.UseVisualStyleBackColor = True
        '
        'lblSelectedDays
        '
        Me.lblSelectedDays.Location = New System.Drawing.Point(9, 38)
        Me.lblSelectedDays.Name = "lblSelectedDays"
        Me.lblSelectedDays.Size = New System.Drawing.Size(86, 15)
        Me.lblSelectedDays.TabIndex = 2
        Me.lblSelectedDays.Text = "Selected Days"
        '
        'lblAllDays
        '
        Me.lblAllDays.Location = New System.Drawing.Point(9, 14)
        Me.lblAllDays.Name = "lblAllDays"
        Me.lblAllDays.Size = New System.Drawing.Size(55, 15)
        Me.lblAllDays.TabIndex = 0
        Me.lblAllDays.Text = "All Days"
        '
        'cboChargeTo
        '
        Me.cboChargeTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChargeTo.FormattingEnabled = True
        Me.cboChargeTo.Location = New System.Drawing.Point(124, 170)
        Me.cboChargeTo.Name = "cboChargeTo"
        Me.cboChargeTo.Size = New System.Drawing.Size(126, 21)
        Me.cboChargeTo.TabIndex = 13
        Me.cboChargeTo.Tag = "IsRequired"
        '
        'lblChargeTo
        '
        Me.lblChargeTo.Location = New System.Drawing.Point(8, 172)
        Me.lblChargeTo.Name = "lblChargeTo"
        Me.lblChargeTo.Size = New System.Drawing.Size(79, 16)
        Me.lblChargeTo.TabIndex = 12
        Me.lblChargeTo.Text = "Charge To"
        '
        'lblPercentage
        '
        Me.lblPercentage.Location = New System.Drawing.Point(8, 147)
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.Size = New System.Drawing.Size(63, 15)
        Me.lblPercentage.TabIndex = 10
        Me.lblPercentage.Text = "Percentage"
        '
        'txtDiscPer
        '
        Me.txtDiscPer.Location = New System.Drawing.Point(124, 144)
        Me.txtDiscPer.MaxLength = 7
        Me.txtDiscPer.Name = "txtDiscPer"
        Me.txtDiscPer.Size = New System.Drawing.Size(126, 20)
        Me.txtDiscPer.TabIndex = 11
        Me.txtDiscPer.Tag = "IsRequired"
        Me.txtDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 42)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(102, 15)
        Me.lblCode.TabIndex = 2
        Me.lblCode.Text = "Code"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(124, 39)
        Me.txtCode.MaxLength = 50
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(126, 20)
        Me.txtCode.TabIndex = 3
        Me.txtCode.Tag = "IsRequired"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(124, 65)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(126, 20)
        Me.dtpStartDate.TabIndex = 5
        '
        'lblDiscEndDate
        '
        Me.lblDiscEndDate.Location = New System.Drawing.Point(8, 93)
        Me.lblDiscEndDate.Name = "lblDiscEndDate"
        Me.lblDiscEndDate.Size = New System.Drawing.Size(116, 17)
        Me.lblDiscEndDate.TabIndex = 6
        Me.lblDiscEndDate.Text = "Discount End Date"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndDate.Location = New System.Drawing.Point(124, 91)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(126, 20)
        Me.dtpEndDate.TabIndex = 7
        '
        'lblDiscStartDate
        '
        Me.lblDiscStartDate.Location = New System.Drawing.Point(8, 67)
        Me.lblDiscStartDate.Name = "lblDiscStartDate"
        Me.lblDiscStartDate.Size = New System.Drawing.Size(116, 17)
        Me.lblDiscStartDate.TabIndex = 4
        Me.lblDiscStartDate.Text = "Discount Start Date"
        '
        'cboDiscountType
        '
        Me.cboDiscountType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDiscountType.DropDownWidth = 200
        Me.cboDiscountType.FormattingEnabled = True
        Me.cboDiscountType.Location = New System.Drawing.Point(124, 117)
        Me.cboDiscountType.Name = "cboDiscountType"
        Me.cboDiscountType.Size = New System.Drawing.Size(126, 21)
        Me.cboDiscountType.TabIndex = 9
        Me.cboDiscountType.Tag = "IsRequired"
        '
        'lblDiscType
        '
        Me.lblDiscType.Location = New System.Drawing.Point(8, 120)
        Me.lblDiscType.Name = "lblDiscType"
        Me.lblDiscType.Size = New System.Drawing.Size(79, 15)
        Me.lblDiscType.TabIndex = 8
        Me.lblDiscType.Text = "Discount Type"
        '
        'lblDiscName
        '
        Me.lblDiscName.Location = New System.Drawing.Point(8, 16)
        Me.lblDiscName.Name = "lblDiscName"
        Me.lblDiscName.Size = New System.Drawing.Size(102, 15)
        Me.lblDiscName.TabIndex = 0
        Me.lblDiscName.Text = "Discount Name"
        '
        'txtDiscName
        '
        Me.txtDiscName.Location = New System.Drawing.Point(124, 13)
        Me.txtDiscName.MaxLength = 50
        Me.txtDiscName.Name = "txtDiscName"
        Me.txtDiscName.Size = New System.Drawing.Size(126, 20)
        Me.txtDiscName.TabIndex = 1
        Me.txtDiscName.Tag = "IsRequired"
        '
        'grpAvaliableRange
        '
        Me.grpAvaliableRange.Controls.Add(Me.dtpEndTime)
        Me.grpAvaliableRange.Controls.Add(Me.dtpStartTime)
        Me.grpAvaliableRange.Controls.Add(Me.lblEndTime)
        Me.grpAvaliableRange.Controls.Add(Me.chkAllTimes)
        Me.grpAvaliableRange.Controls.Add(Me.lblStartTime)
        Me.grpAvaliableRange.Location = New System.Drawing.Point(259, 8)
        Me.grpAvaliableRange.Name = "grpAvaliableRange"
        Me.grpAvaliableRange.Size = New System.Drawing.Size(173, 69)
        Me.grpAvaliableRange.TabIndex = 16
        Me.grpAvaliableRange.TabStop = False
        '
        'dtpEndTime
        '
        Me.dtpEndTime.CustomFormat = "hh:mm tt"
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndTime.Location = New System.Drawing.Point(73, 43)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = True
        Me.dtpEndTime.Size = New System.Drawing.Size(90, 20)
        Me.dtpEndTime.TabIndex = 4
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = "hh:mm tt"
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(73, 19)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(90, 20)
        Me.dtpStartTime.TabIndex = 2
        '
        'lblEndTime
        '
        Me.lblEndTime.Location = New System.Drawing.Point(9, 48)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(55, 15)
        Me.lblEndTime.TabIndex = 3
        Me.lblEndTime.Text = "End Time"
        '
        'chkAllTimes
        '
        Me.chkAllTimes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllTimes.Location = New System.Drawing.Point(7, 0)
        Me.chkAllTimes.Name = "chkAllTimes"
        Me.chkAllTimes.Size = New System.Drawing.Size(70, 17)
        Me.chkAllTimes.TabIndex = 0
        Me.chkAllTimes.Text = "All Times"
        Me.chkAllTimes.UseVisualStyleBackColor = True
        '
        'lblStartTime
        '
        Me.lblStartTime.Location = New System.Drawing.Point(9, 23)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(55, 15)
        Me.lblStartTime.TabIndex = 1
        Me.lblStartTime.Text = "Start Time"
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
        Me.Panel1.TabIndex = 2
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(7, 9)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(777, 432)
        Me.ctrlProductSelection.TabIndex = 33
        Me.ctrlProductSelection.Visible = False
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'UiCtrlProductCode
        '
        Me.UiCtrlProductCode.AllowHold = False
        Me.UiCtrlProductCode.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode.ApplyLineItemFilter = False
        Me.UiCtrlProductCode.ClearAfterSelection = True
        Me.UiCtrlProductCode.CombinitionCode = ""
        Me.UiCtrlProductCode.CombinitionID = 0
        Me.UiCtrlProductCode.CombinitionName = ""
        Me.UiCtrlProductCode.CostPrice = 0.0R
        Me.UiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode.EditMask = ""
        Me.UiCtrlProductCode.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode.IsNewRecord = False
        Me.UiCtrlProductCode.KeepFocus = True
        Me.UiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode.LineItemID = 0
        Me.UiCtrlProductCode.LineItemName = ""
        Me.UiCtrlProductCode.Location = New System.Drawing.Point(232, 14)
        Me.UiCtrlProductCode.Name = "UiCtrlProductCode"
        Me.UiCtrlProductCode.NewMode = False
        Me.UiCtrlProductCode.Price = 0.0R
        Me.UiCtrlProductCode.ProductCode = ""
        Me.UiCtrlProductCode.ProductCombinitionID = 0
        Me.UiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode.ProductID = 0
        Me.UiCtrlProductCode.ProductItemID = 0
        Me.UiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode.SessionQty = 0.0R
        Me.UiCtrlProductCode.Size = New System.Drawing.Size(197, 20)
        Me.UiCtrlProductCode.SizeCode = ""
        Me.UiCtrlProductCode.SizeID = 0
        Me.UiCtrlProductCode.SizeName = ""
        Me.UiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.Stock = 0.0R
        Me.UiCtrlProductCode.TabIndex = 36
        Me.UiCtrlProductCode.Tag = ""
        Me.UiCtrlProductCode.UsingForSessions = False
        Me.UiCtrlProductCode.VAT = 0.0R
        Me.UiCtrlProductCode.VatType = ""
        Me.UiCtrlProductCode.VatValue = 0.0R
        Me.UiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'UiCtrlGridBarProduct
        '
        Me.UiCtrlGridBarProduct.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBarProduct.MyGrid = Me.grdProducts
        Me.UiCtrlGridBarProduct.Name = "UiCtrlGridBarProduct"
        Me.UiCtrlGridBarProduct.Size = New System.Drawing.Size(166, 25)
        Me.UiCtrlGridBarProduct.TabIndex = 31
        Me.UiCtrlGridBarProduct.TabStop = False
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(11, 227)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(984, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'frmDiscounts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabDiscount)
        Me.KeyPreview = True
        Me.Name = "frmDiscounts"
        Me.Text = "Discount"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabDiscount.ResumeLayout(False)
        Me.TabPgDiscount.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpProducts.ResumeLayout(False)
        Me.grpProducts.PerformLayout()
        Me.grpProdCtrlContainer.ResumeLayout(False)
        CType(Me.grdProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMultipleMemberSearch.ResumeLayout(False)
        Me.grpMultipleMemberSearch.PerformLayout()
        Me.grpShop.ResumeLayout(False)
        Me.grpShop.PerformLayout()
        CType(Me.grdShops, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDays.ResumeLayout(False)
        CType(Me.grdDaysSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.grpProdContainer.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpAvaliableRange.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
