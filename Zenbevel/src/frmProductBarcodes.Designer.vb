<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductBarcodes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabSelectedBarCodeGeneration = New System.Windows.Forms.TabControl
        Me.TabPgSelectedBarCodeGeneration = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox
        Me.grpProdCtrlContainer = New System.Windows.Forms.GroupBox
        Me.btnProductCancel = New System.Windows.Forms.Button
        Me.btnProductExecute = New System.Windows.Forms.Button
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria
        Me.chkHold = New System.Windows.Forms.CheckBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.btnProductsMultiProd = New System.Windows.Forms.Button
        Me.UiCtrlProductCode2 = New Zenbevel.uiCtrlProductCode
        Me.cboSortOn = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSortOn = New System.Windows.Forms.Label
        Me.lblBarCodeTemplate = New System.Windows.Forms.Label
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.ddlbarcodes = New System.Windows.Forms.ComboBox
        Me.chkBarcodePrintPreview = New System.Windows.Forms.CheckBox
        Me.btnGenerateBarcode = New System.Windows.Forms.Button
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.chkShowDetail = New System.Windows.Forms.CheckBox
        Me.cboShops = New System.Windows.Forms.ComboBox
        Me.lblShop = New System.Windows.Forms.Label
        Me.grpBoxCombinations = New System.Windows.Forms.GroupBox
        Me.lstCombinations = New Zenbevel.uiListControl
        Me.grpBoxSizes = New System.Windows.Forms.GroupBox
        Me.lstSizes = New Zenbevel.uiListControl
        Me.grpBoxProductCode = New System.Windows.Forms.GroupBox
        Me.lstProductCode = New Zenbevel.uiListControl
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.grpBoxLineItems = New System.Windows.Forms.GroupBox
        Me.lstLineItems = New Zenbevel.uiListControl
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
        Me.TabSelectedBarCodeGeneration.SuspendLayout()
        Me.TabPgSelectedBarCodeGeneration.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        Me.grpProdCtrlContainer.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxCombinations.SuspendLayout()
        Me.grpBoxSizes.SuspendLayout()
        Me.grpBoxProductCode.SuspendLayout()
        Me.grpBoxLineItems.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSelectedBarCodeGeneration
        '
        Me.TabSelectedBarCodeGeneration.Controls.Add(Me.TabPgSelectedBarCodeGeneration)
        Me.TabSelectedBarCodeGeneration.Location = New System.Drawing.Point(0, 0)
        Me.TabSelectedBarCodeGeneration.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSelectedBarCodeGeneration.Name = "TabSelectedBarCodeGeneration"
        Me.TabSelectedBarCodeGeneration.Padding = New System.Drawing.Point(0, 0)
        Me.TabSelectedBarCodeGeneration.SelectedIndex = 0
        Me.TabSelectedBarCodeGeneration.Size = New System.Drawing.Size(1028, 556)
        Me.TabSelectedBarCodeGeneration.TabIndex = 3
        '
        'TabPgSelectedBarCodeGeneration
        '
        Me.TabPgSelectedBarCodeGeneration.Controls.Add(Me.GroupBox1)
        Me.TabPgSelectedBarCodeGeneration.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSelectedBarCodeGeneration.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSelectedBarCodeGeneration.Name = "TabPgSelectedBarCodeGeneration"
        Me.TabPgSelectedBarCodeGeneration.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgSelectedBarCodeGeneration.TabIndex = 0
        Me.TabPgSelectedBarCodeGeneration.Text = "Selected Barcode Generation"
        Me.TabPgSelectedBarCodeGeneration.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 521)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpProdCtrlContainer)
        Me.grpBoxSearchCriteria.Controls.Add(Me.chkHold)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grdAllRecords)
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnProductsMultiProd)
        Me.grpBoxSearchCriteria.Controls.Add(Me.UiCtrlProductCode2)
        Me.grpBoxSearchCriteria.Controls.Add(Me.cboSortOn)
        Me.grpBoxSearchCriteria.Controls.Add(Me.Label1)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblSortOn)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblBarCodeTemplate)
        Me.grpBoxSearchCriteria.Controls.Add(Me.UiCtrlProductCode1)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblProductCode)
        Me.grpBoxSearchCriteria.Controls.Add(Me.ddlbarcodes)
        Me.grpBoxSearchCriteria.Controls.Add(Me.chkBarcodePrintPreview)
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnGenerateBarcode)
        Me.grpBoxSearchCriteria.Controls.Add(Me.UiCtrlGridBar1)
        Me.grpBoxSearchCriteria.Controls.Add(Me.chkShowDetail)
        Me.grpBoxSearchCriteria.Controls.Add(Me.cboShops)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblShop)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxCombinations)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxSizes)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxProductCode)
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnGenerateReport)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxLineItems)
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 7)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(984, 508)
        Me.grpBoxSearchCriteria.TabIndex = 3
        Me.grpBoxSearchCriteria.TabStop = False
        '
        'grpProdCtrlContainer
        '
        Me.grpProdCtrlContainer.Controls.Add(Me.btnProductCancel)
        Me.grpProdCtrlContainer.Controls.Add(Me.btnProductExecute)
        Me.grpProdCtrlContainer.Controls.Add(Me.ctrlProductSelection)
        Me.grpProdCtrlContainer.Location = New System.Drawing.Point(177, 14)
        Me.grpProdCtrlContainer.Name = "grpProdCtrlContainer"
        Me.grpProdCtrlContainer.Size = New System.Drawing.Size(799, 302)
        Me.grpProdCtrlContainer.TabIndex = 43
        Me.grpProdCtrlContainer.TabStop = False
        '
        'btnProductCancel
        '
        Me.btnProductCancel.Location = New System.Drawing.Point(578, 22)
        Me.btnProductCancel.Name = "btnProductCancel"
        Me.btnProductCancel.Size = New System.Drawing.Size(85, 22)
        Me.btnProductCancel.TabIndex = 40
        Me.btnProductCancel.Tag = ""
        Me.btnProductCancel.Text = "Cancel"
        Me.btnProductCancel.UseVisualStyleBackColor = True
        '
        'btnProductExecute
        '
        Me.btnProductExecute.Location = New System.Drawing.Point(669, 22)
        Me.btnProductExecute.Name = "btnProductExecute"
        Me.btnProductExecute.Size = New System.Drawing.Size(85, 22)
        Me.btnProductExecute.TabIndex = 39
        Me.btnProductExecute.Tag = ""
        Me.btnProductExecute.Text = "Execute"
        Me.btnProductExecute.UseVisualStyleBackColor = True
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctrlProductSelection.Location = New System.Drawing.Point(6, 12)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(786, 285)
        Me.ctrlProductSelection.TabIndex = 38
        Me.ctrlProductSelection.Visible = False
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkHold
        '
        Me.chkHold.AutoSize = True
        Me.chkHold.Location = New System.Drawing.Point(250, 281)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Size = New System.Drawing.Size(48, 17)
        Me.chkHold.TabIndex = 44
        Me.chkHold.TabStop = False
        Me.chkHold.Text = "Hold"
        Me.chkHold.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AutomaticSort = False
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 306)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdAllRecords.Size = New System.Drawing.Size(970, 196)
        Me.grdAllRecords.TabIndex = 42
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        '
        'btnProductsMultiProd
        '
        Me.btnProductsMultiProd.Location = New System.Drawing.Point(303, 278)
        Me.btnProductsMultiProd.Name = "btnProductsMultiProd"
        Me.btnProductsMultiProd.Size = New System.Drawing.Size(90, 22)
        Me.btnProductsMultiProd.TabIndex = 39
        Me.btnProductsMultiProd.Tag = ""
        Me.btnProductsMultiProd.Text = "Select Products"
        Me.btnProductsMultiProd.UseVisualStyleBackColor = True
        '
        'UiCtrlProductCode2
        '
        Me.UiCtrlProductCode2.AllowHold = False
        Me.UiCtrlProductCode2.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode2.ApplyLineItemFilter = False
        Me.UiCtrlProductCode2.ClearAfterSelection = True
        Me.UiCtrlProductCode2.CombinitionCode = ""
        Me.UiCtrlProductCode2.CombinitionID = 0
        Me.UiCtrlProductCode2.CombinitionName = ""
        Me.UiCtrlProductCode2.CostPrice = 0
        Me.UiCtrlProductCode2.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode2.EditMask = ""
        Me.UiCtrlProductCode2.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode2.IsNewRecord = False
        Me.UiCtrlProductCode2.KeepFocus = True
        Me.UiCtrlProductCode2.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode2.LineItemID = 0
        Me.UiCtrlProductCode2.LineItemName = ""
        Me.UiCtrlProductCode2.Location = New System.Drawing.Point(103, 11)
        Me.UiCtrlProductCode2.Name = "UiCtrlProductCode2"
        Me.UiCtrlProductCode2.NewMode = False
        Me.UiCtrlProductCode2.Price = 0
        Me.UiCtrlProductCode2.ProductCode = ""
        Me.UiCtrlProductCode2.ProductCombinitionID = 0
        Me.UiCtrlProductCode2.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.ProductID = 0
        Me.UiCtrlProductCode2.ProductItemID = 0
        Me.UiCtrlProductCode2.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode2.SessionQty = 0
        Me.UiCtrlProductCode2.Size = New System.Drawing.Size(178, 20)
        Me.UiCtrlProductCode2.SizeCode = ""
        Me.UiCtrlProductCode2.SizeID = 0
        Me.UiCtrlProductCode2.SizeName = ""
        Me.UiCtrlProductCode2.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode2.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode2.Stock = 0
        Me.UiCtrlProductCode2.TabIndex = 41
        Me.UiCtrlProductCode2.Tag = ""
        Me.UiCtrlProductCode2.UsingForSessions = False
        Me.UiCtrlProductCode2.VAT = 0
        Me.UiCtrlProductCode2.VatType = ""
        Me.UiCtrlProductCode2.VatValue = 0
        Me.UiCtrlProductCode2.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'cboSortOn
        '
        Me.cboSortOn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortOn.FormattingEnabled = True
        Me.cboSortOn.Items.AddRange(New Object() {"---Select---", "Size", "Combinations"})
        Me.cboSortOn.Location = New System.Drawing.Point(460, 280)
        Me.cboSortOn.Name = "cboSortOn"
        Me.cboSortOn.Size = New System.Drawing.Size(99, 21)
        Me.cboSortOn.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 15)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Select Product"
        '
        'lblSortOn
        '
        Me.lblSortOn.Location = New System.Drawing.Point(414, 282)
        Me.lblSortOn.Name = "lblSortOn"
        Me.lblSortOn.Size = New System.Drawing.Size(43, 15)
        Me.lblSortOn.TabIndex = 33
        Me.lblSortOn.Text = "Sort On"
        '
        'lblBarCodeTemplate
        '
        Me.lblBarCodeTemplate.Location = New System.Drawing.Point(705, 161)
        Me.lblBarCodeTemplate.Name = "lblBarCodeTemplate"
        Me.lblBarCodeTemplate.Size = New System.Drawing.Size(139, 17)
        Me.lblBarCodeTemplate.TabIndex = 39
        Me.lblBarCodeTemplate.Text = "Barcode Templates"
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
        Me.UiCtrlProductCode1.CostPrice = 0
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = ""
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = True
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(82, 279)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = 0
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ProductID = 0
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(163, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.Stock = 0
        Me.UiCtrlProductCode1.TabIndex = 32
        Me.UiCtrlProductCode1.Tag = ""
        Me.UiCtrlProductCode1.UsingForSessions = False
        Me.UiCtrlProductCode1.VAT = 0
        Me.UiCtrlProductCode1.VatType = ""
        Me.UiCtrlProductCode1.VatValue = 0
        Me.UiCtrlProductCode1.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(6, 282)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(84, 15)
        Me.lblProductCode.TabIndex = 31
        Me.lblProductCode.Text = "Scan Product"
        '
        'ddlbarcodes
        '
        Me.ddlbarcodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlbarcodes.FormattingEnabled = True
        Me.ddlbarcodes.Location = New System.Drawing.Point(708, 181)
        Me.ddlbarcodes.Name = "ddlbarcodes"
        Me.ddlbarcodes.Size = New System.Drawing.Size(218, 21)
        Me.ddlbarcodes.TabIndex = 38
        '
        'chkBarcodePrintPreview
        '
        Me.chkBarcodePrintPreview.Location = New System.Drawing.Point(844, 161)
        Me.chkBarcodePrintPreview.Name = "chkBarcodePrintPreview"
        Me.chkBarcodePrintPreview.Size = New System.Drawing.Size(92, 17)
        Me.chkBarcodePrintPreview.TabIndex = 37
        Me.chkBarcodePrintPreview.Text = "Print Preview"
        Me.chkBarcodePrintPreview.UseVisualStyleBackColor = True
        '
        'btnGenerateBarcode
        '
        Me.btnGenerateBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateBarcode.Location = New System.Drawing.Point(708, 208)
        Me.btnGenerateBarcode.Name = "btnGenerateBarcode"
        Me.btnGenerateBarcode.Size = New System.Drawing.Size(143, 23)
        Me.btnGenerateBarcode.TabIndex = 31
        Me.btnGenerateBarcode.Text = "Generate Barcode >>>"
        Me.btnGenerateBarcode.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(8, 246)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(970, 25)
        Me.UiCtrlGridBar1.TabIndex = 3
        Me.UiCtrlGridBar1.TabStop = False
        '
        'chkShowDetail
        '
        Me.chkShowDetail.AutoSize = True
        Me.chkShowDetail.Location = New System.Drawing.Point(833, 45)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(93, 17)
        Me.chkShowDetail.TabIndex = 30
        Me.chkShowDetail.Text = "Product Detail"
        Me.chkShowDetail.UseVisualStyleBackColor = True
        '
        'cboShops
        '
        Me.cboShops.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShops.FormattingEnabled = True
        Me.cboShops.Location = New System.Drawing.Point(708, 65)
        Me.cboShops.Name = "cboShops"
        Me.cboShops.Size = New System.Drawing.Size(218, 21)
        Me.cboShops.TabIndex = 13
        '
        'lblShop
        '
        Me.lblShop.Location = New System.Drawing.Point(705, 45)
        Me.lblShop.Name = "lblShop"
        Me.lblShop.Size = New System.Drawing.Size(100, 15)
        Me.lblShop.TabIndex = 12
        Me.lblShop.Text = "Shop"
        '
        'grpBoxCombinations
        '
        Me.grpBoxCombinations.Controls.Add(Me.lstCombinations)
        Me.grpBoxCombinations.Location = New System.Drawing.Point(505, 36)
        Me.grpBoxCombinations.Name = "grpBoxCombinations"
        Me.grpBoxCombinations.Size = New System.Drawing.Size(186, 196)
        Me.grpBoxCombinations.TabIndex = 11
        Me.grpBoxCombinations.TabStop = False
        Me.grpBoxCombinations.Text = "Combinations"
        '
        'lstCombinations
        '
        Me.lstCombinations.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCombinations.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCombinations.BackColor = System.Drawing.Color.Transparent
        Me.lstCombinations.disableWhenChecked = False
        Me.lstCombinations.HeadingLabelName = Nothing
        Me.lstCombinations.HeadingText = Nothing
        Me.lstCombinations.Location = New System.Drawing.Point(7, 20)
        Me.lstCombinations.Name = "lstCombinations"
        Me.lstCombinations.ShopOwnerID = Nothing
        Me.lstCombinations.ShowAddNewButton = False
        Me.lstCombinations.ShowInverse = True
        Me.lstCombinations.ShowMagnifierButton = False
        Me.lstCombinations.ShowNoCheck = False
        Me.lstCombinations.ShowResetAllButton = False
        Me.lstCombinations.ShowSelectall = True
        Me.lstCombinations.Size = New System.Drawing.Size(173, 170)
        Me.lstCombinations.TabIndex = 0
        Me.lstCombinations.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpBoxSizes
        '
        Me.grpBoxSizes.Controls.Add(Me.lstSizes)
        Me.grpBoxSizes.Location = New System.Drawing.Point(341, 35)
        Me.grpBoxSizes.Name = "grpBoxSizes"
        Me.grpBoxSizes.Size = New System.Drawing.Size(158, 196)
        Me.grpBoxSizes.TabIndex = 10
        Me.grpBoxSizes.TabStop = False
        Me.grpBoxSizes.Text = "Sizes"
        '
        'lstSizes
        '
        Me.lstSizes.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSizes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSizes.BackColor = System.Drawing.Color.Transparent
        Me.lstSizes.disableWhenChecked = False
        Me.lstSizes.HeadingLabelName = Nothing
        Me.lstSizes.HeadingText = Nothing
        Me.lstSizes.Location = New System.Drawing.Point(7, 20)
        Me.lstSizes.Name = "lstSizes"
        Me.lstSizes.ShopOwnerID = Nothing
        Me.lstSizes.ShowAddNewButton = False
        Me.lstSizes.ShowInverse = True
        Me.lstSizes.ShowMagnifierButton = False
        Me.lstSizes.ShowNoCheck = False
        Me.lstSizes.ShowResetAllButton = False
        Me.lstSizes.ShowSelectall = True
        Me.lstSizes.Size = New System.Drawing.Size(144, 170)
        Me.lstSizes.TabIndex = 0
        Me.lstSizes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpBoxProductCode
        '
        Me.grpBoxProductCode.Controls.Add(Me.lstProductCode)
        Me.grpBoxProductCode.Location = New System.Drawing.Point(172, 35)
        Me.grpBoxProductCode.Name = "grpBoxProductCode"
        Me.grpBoxProductCode.Size = New System.Drawing.Size(164, 196)
        Me.grpBoxProductCode.TabIndex = 9
        Me.grpBoxProductCode.TabStop = False
        Me.grpBoxProductCode.Text = "Product Codes"
        '
        'lstProductCode
        '
        Me.lstProductCode.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductCode.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductCode.BackColor = System.Drawing.Color.Transparent
        Me.lstProductCode.disableWhenChecked = False
        Me.lstProductCode.HeadingLabelName = Nothing
        Me.lstProductCode.HeadingText = Nothing
        Me.lstProductCode.Location = New System.Drawing.Point(7, 20)
        Me.lstProductCode.Name = "lstProductCode"
        Me.lstProductCode.ShopOwnerID = Nothing
        Me.lstProductCode.ShowAddNewButton = False
        Me.lstProductCode.ShowInverse = True
        Me.lstProductCode.ShowMagnifierButton = True
        Me.lstProductCode.ShowNoCheck = False
        Me.lstProductCode.ShowResetAllButton = False
        Me.lstProductCode.ShowSelectall = True
        Me.lstProductCode.Size = New System.Drawing.Size(149, 170)
        Me.lstProductCode.TabIndex = 0
        Me.lstProductCode.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateReport.Location = New System.Drawing.Point(708, 92)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(136, 23)
        Me.btnGenerateReport.TabIndex = 8
        Me.btnGenerateReport.Text = "Generate Report >>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpBoxLineItems
        '
        Me.grpBoxLineItems.Controls.Add(Me.lstLineItems)
        Me.grpBoxLineItems.Location = New System.Drawing.Point(9, 34)
        Me.grpBoxLineItems.Name = "grpBoxLineItems"
        Me.grpBoxLineItems.Size = New System.Drawing.Size(156, 196)
        Me.grpBoxLineItems.TabIndex = 6
        Me.grpBoxLineItems.TabStop = False
        Me.grpBoxLineItems.Text = "Line Items"
        '
        'lstLineItems
        '
        Me.lstLineItems.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstLineItems.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstLineItems.BackColor = System.Drawing.Color.Transparent
        Me.lstLineItems.disableWhenChecked = False
        Me.lstLineItems.HeadingLabelName = Nothing
        Me.lstLineItems.HeadingText = Nothing
        Me.lstLineItems.Location = New System.Drawing.Point(7, 20)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.ShopOwnerID = Nothing
        Me.lstLineItems.ShowAddNewButton = False
        Me.lstLineItems.ShowInverse = True
        Me.lstLineItems.ShowMagnifierButton = False
        Me.lstLineItems.ShowNoCheck = False
        Me.lstLineItems.ShowResetAllButton = False
        Me.lstLineItems.ShowSelectall = True
        Me.lstLineItems.Size = New System.Drawing.Size(143, 170)
        Me.lstLineItems.TabIndex = 0
        Me.lstLineItems.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        Me.Panel1.TabIndex = 7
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
        'frmProductBarcodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSelectedBarCodeGeneration)
        Me.KeyPreview = True
        Me.Name = "frmProductBarcodes"
        Me.Text = "Product Barcodes"
        Me.TabSelectedBarCodeGeneration.ResumeLayout(False)
        Me.TabPgSelectedBarCodeGeneration.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        Me.grpBoxSearchCriteria.PerformLayout()
        Me.grpProdCtrlContainer.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxCombinations.ResumeLayout(False)
        Me.grpBoxSizes.ResumeLayout(False)
        Me.grpBoxProductCode.ResumeLayout(False)
        Me.grpBoxLineItems.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabSelectedBarCodeGeneration As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSelectedBarCodeGeneration As System.Windows.Forms.TabPage
    Friend WithEvents chkShowDetail As System.Windows.Forms.CheckBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents grpBoxLineItems As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxSizes As System.Windows.Forms.GroupBox
    Friend WithEvents lstSizes As Zenbevel.uiListControl
    Friend WithEvents grpBoxProductCode As System.Windows.Forms.GroupBox
    Friend WithEvents lstProductCode As Zenbevel.uiListControl
    Friend WithEvents lstLineItems As Zenbevel.uiListControl
    Friend WithEvents grpBoxCombinations As System.Windows.Forms.GroupBox
    Friend WithEvents lstCombinations As Zenbevel.uiListControl
    Friend WithEvents cboShops As System.Windows.Forms.ComboBox
    Friend WithEvents cboSortOn As System.Windows.Forms.ComboBox
    Friend WithEvents lblSortOn As System.Windows.Forms.Label
    Friend WithEvents UiCtrlProductCode1 As Zenbevel.uiCtrlProductCode
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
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
    Friend WithEvents btnGenerateBarcode As System.Windows.Forms.Button
    Friend WithEvents chkBarcodePrintPreview As System.Windows.Forms.CheckBox
    Friend WithEvents lblBarCodeTemplate As System.Windows.Forms.Label
    Friend WithEvents ddlbarcodes As System.Windows.Forms.ComboBox
    Friend WithEvents lblShop As System.Windows.Forms.Label
    Friend WithEvents UiCtrlProductCode2 As Zenbevel.uiCtrlProductCode
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnProductsMultiProd As System.Windows.Forms.Button
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents grpProdCtrlContainer As System.Windows.Forms.GroupBox
    Friend WithEvents btnProductCancel As System.Windows.Forms.Button
    Friend WithEvents btnProductExecute As System.Windows.Forms.Button
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents chkHold As System.Windows.Forms.CheckBox
End Class
