<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSTRByInvLevel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSTRByInvLevel))
        Me.TabSTRInvLevel = New System.Windows.Forms.TabControl
        Me.TabPgSelection = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSetInvLevel = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboShopPriority = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSourceShopInvLevel = New System.Windows.Forms.ComboBox
        Me.UiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.lstLineItems = New Zenbevel.uiListControl
        Me.cboSourceShop = New System.Windows.Forms.ComboBox
        Me.lblPayment = New System.Windows.Forms.Label
        Me.lstCodes = New Zenbevel.uiListControl
        Me.lstDestinationShops = New Zenbevel.uiListControl
        Me.lstCombinitions = New Zenbevel.uiListControl
        Me.grpProductCode = New System.Windows.Forms.GroupBox
        Me.lstSizes = New Zenbevel.uiListControl
        Me.TabPgInvLevel = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkEnforce = New System.Windows.Forms.CheckBox
        Me.grpInvLevelByShop = New System.Windows.Forms.GroupBox
        Me.btnCancelShop = New System.Windows.Forms.Button
        Me.btnApplyShop = New System.Windows.Forms.Button
        Me.grdShopInv = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.chkShowPrdDetail = New System.Windows.Forms.CheckBox
        Me.chkAtLeastOne = New System.Windows.Forms.CheckBox
        Me.grpInvLevel = New System.Windows.Forms.GroupBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.optMin_First = New System.Windows.Forms.RadioButton
        Me.optOpt_First = New System.Windows.Forms.RadioButton
        Me.optMax_First = New System.Windows.Forms.RadioButton
        Me.optClear_First = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.optMin_Second = New System.Windows.Forms.RadioButton
        Me.optOpt_Second = New System.Windows.Forms.RadioButton
        Me.optMax_Second = New System.Windows.Forms.RadioButton
        Me.optClear_Second = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.optOpt_Third = New System.Windows.Forms.RadioButton
        Me.optMin_Third = New System.Windows.Forms.RadioButton
        Me.optMax_Third = New System.Windows.Forms.RadioButton
        Me.optClear_Third = New System.Windows.Forms.RadioButton
        Me.btnCancelInvLevel = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnInvLevelByShop = New System.Windows.Forms.Button
        Me.btnInvLevel = New System.Windows.Forms.Button
        Me.grd = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.chkIncludeSourceQty = New System.Windows.Forms.CheckBox
        Me.btnStep = New System.Windows.Forms.Button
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
        Me.TabSTRInvLevel.SuspendLayout()
        Me.TabPgSelection.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPgInvLevel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpInvLevelByShop.SuspendLayout()
        CType(Me.grdShopInv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInvLevel.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSTRInvLevel
        '
        Me.TabSTRInvLevel.Controls.Add(Me.TabPgSelection)
        Me.TabSTRInvLevel.Controls.Add(Me.TabPgInvLevel)
        Me.TabSTRInvLevel.Location = New System.Drawing.Point(0, 0)
        Me.TabSTRInvLevel.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSTRInvLevel.Name = "TabSTRInvLevel"
        Me.TabSTRInvLevel.Padding = New System.Drawing.Point(0, 0)
        Me.TabSTRInvLevel.SelectedIndex = 0
        Me.TabSTRInvLevel.Size = New System.Drawing.Size(1028, 557)
        Me.TabSTRInvLevel.TabIndex = 3
        '
        'TabPgSelection
        '
        Me.TabPgSelection.Controls.Add(Me.GroupBox1)
        Me.TabPgSelection.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSelection.Name = "TabPgSelection"
        Me.TabPgSelection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPgSelection.Size = New System.Drawing.Size(1020, 531)
        Me.TabPgSelection.TabIndex = 0
        Me.TabPgSelection.Text = "STR by Shop Inventory Level"
        Me.TabPgSelection.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSetInvLevel)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 527)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        '
        'btnSetInvLevel
        '
        Me.btnSetInvLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetInvLevel.Location = New System.Drawing.Point(780, 502)
        Me.btnSetInvLevel.Name = "btnSetInvLevel"
        Me.btnSetInvLevel.Size = New System.Drawing.Size(211, 23)
        Me.btnSetInvLevel.TabIndex = 9
        Me.btnSetInvLevel.Text = "Set Inventory Level  >>>"
        Me.btnSetInvLevel.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.cboShopPriority)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.cboSourceShopInvLevel)
        Me.Panel2.Controls.Add(Me.UiCtrlProductCode)
        Me.Panel2.Controls.Add(Me.lstLineItems)
        Me.Panel2.Controls.Add(Me.cboSourceShop)
        Me.Panel2.Controls.Add(Me.lblPayment)
        Me.Panel2.Controls.Add(Me.lstCodes)
        Me.Panel2.Controls.Add(Me.lstDestinationShops)
        Me.Panel2.Controls.Add(Me.lstCombinitions)
        Me.Panel2.Controls.Add(Me.grpProductCode)
        Me.Panel2.Controls.Add(Me.lstSizes)
        Me.Panel2.Location = New System.Drawing.Point(6, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(985, 490)
        Me.Panel2.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 309)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 15)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Shop Priority"
        '
        'cboShopPriority
        '
        Me.cboShopPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShopPriority.FormattingEnabled = True
        Me.cboShopPriority.Location = New System.Drawing.Point(202, 303)
        Me.cboShopPriority.Name = "cboShopPriority"
        Me.cboShopPriority.Size = New System.Drawing.Size(149, 21)
        Me.cboShopPriority.TabIndex = 6
        Me.cboShopPriority.Tag = "IsRequired"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 344)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 15)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Source Shop Inv. Level"
        '
        'cboSourceShopInvLevel
        '
        Me.cboSourceShopInvLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSourceShopInvLevel.FormattingEnabled = True
        Me.cboSourceShopInvLevel.Location = New System.Drawing.Point(202, 341)
        Me.cboSourceShopInvLevel.Name = "cboSourceShopInvLevel"
        Me.cboSourceShopInvLevel.Size = New System.Drawing.Size(149, 21)
        Me.cboSourceShopInvLevel.TabIndex = 7
        Me.cboSourceShopInvLevel.Tag = "IsRequired"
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
        Me.UiCtrlProductCode.CostPrice = 0
        Me.UiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode.EditMask = ""
        Me.UiCtrlProductCode.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode.IsNewRecord = False
        Me.UiCtrlProductCode.KeepFocus = True
        Me.UiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode.LineItemID = 0
        Me.UiCtrlProductCode.LineItemName = ""
        Me.UiCtrlProductCode.Location = New System.Drawing.Point(462, 21)
        Me.UiCtrlProductCode.Name = "UiCtrlProductCode"
        Me.UiCtrlProductCode.NewMode = False
        Me.UiCtrlProductCode.Price = 0
        Me.UiCtrlProductCode.ProductCode = ""
        Me.UiCtrlProductCode.ProductCombinitionID = 0
        Me.UiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.ProductID = 0
        Me.UiCtrlProductCode.ProductItemID = 0
        Me.UiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode.SessionQty = 0
        Me.UiCtrlProductCode.Size = New System.Drawing.Size(201, 20)
        Me.UiCtrlProductCode.SizeCode = ""
        Me.UiCtrlProductCode.SizeID = 0
        Me.UiCtrlProductCode.SizeName = ""
        Me.UiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.Stock = 0
        Me.UiCtrlProductCode.TabIndex = 2
        Me.UiCtrlProductCode.Tag = ""
        Me.UiCtrlProductCode.UsingForSessions = False
        Me.UiCtrlProductCode.VAT = 0
        Me.UiCtrlProductCode.VatType = ""
        Me.UiCtrlProductCode.VatValue = 0
        Me.UiCtrlProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lstLineItems
        '
        Me.lstLineItems.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstLineItems.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstLineItems.BackColor = System.Drawing.Color.Transparent
        Me.lstLineItems.disableWhenChecked = False
        Me.lstLineItems.HeadingLabelName = "lblCodes"
        Me.lstLineItems.HeadingText = "Line Item"
        Me.lstLineItems.Location = New System.Drawing.Point(3, 8)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.ShopOwnerID = Nothing
        Me.lstLineItems.ShowAddNewButton = False
        Me.lstLineItems.ShowInverse = True
        Me.lstLineItems.ShowMagnifierButton = False
        Me.lstLineItems.ShowNoCheck = False
        Me.lstLineItems.ShowResetAllButton = False
        Me.lstLineItems.ShowSelectall = True
        Me.lstLineItems.Size = New System.Drawing.Size(182, 243)
        Me.lstLineItems.TabIndex = 0
        Me.lstLineItems.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'cboSourceShop
        '
        Me.cboSourceShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSourceShop.FormattingEnabled = True
        Me.cboSourceShop.Location = New System.Drawing.Point(202, 272)
        Me.cboSourceShop.Name = "cboSourceShop"
        Me.cboSourceShop.Size = New System.Drawing.Size(149, 21)
        Me.cboSourceShop.TabIndex = 5
        Me.cboSourceShop.Tag = "IsRequired"
        '
        'lblPayment
        '
        Me.lblPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayment.Location = New System.Drawing.Point(13, 275)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(132, 15)
        Me.lblPayment.TabIndex = 21
        Me.lblPayment.Text = "Source Shop"
        '
        'lstCodes
        '
        Me.lstCodes.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCodes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCodes.BackColor = System.Drawing.Color.Transparent
        Me.lstCodes.disableWhenChecked = False
        Me.lstCodes.HeadingLabelName = "lblCodes"
        Me.lstCodes.HeadingText = "Codes"
        Me.lstCodes.Location = New System.Drawing.Point(242, 3)
        Me.lstCodes.Name = "lstCodes"
        Me.lstCodes.ShopOwnerID = Nothing
        Me.lstCodes.ShowAddNewButton = False
        Me.lstCodes.ShowInverse = True
        Me.lstCodes.ShowMagnifierButton = True
        Me.lstCodes.ShowNoCheck = False
        Me.lstCodes.ShowResetAllButton = True
        Me.lstCodes.ShowSelectall = True
        Me.lstCodes.Size = New System.Drawing.Size(182, 263)
        Me.lstCodes.TabIndex = 1
        Me.lstCodes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstDestinationShops
        '
        Me.lstDestinationShops.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstDestinationShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstDestinationShops.BackColor = System.Drawing.Color.Transparent
        Me.lstDestinationShops.disableWhenChecked = False
        Me.lstDestinationShops.HeadingLabelName = "lblShops"
        Me.lstDestinationShops.HeadingText = "Destination Shops"
        Me.lstDestinationShops.Location = New System.Drawing.Point(462, 257)
        Me.lstDestinationShops.Name = "lstDestinationShops"
        Me.lstDestinationShops.ShopOwnerID = Nothing
        Me.lstDestinationShops.ShowAddNewButton = False
        Me.lstDestinationShops.ShowInverse = True
        Me.lstDestinationShops.ShowMagnifierButton = False
        Me.lstDestinationShops.ShowNoCheck = False
        Me.lstDestinationShops.ShowResetAllButton = False
        Me.lstDestinationShops.ShowSelectall = True
        Me.lstDestinationShops.Size = New System.Drawing.Size(214, 221)
        Me.lstDestinationShops.TabIndex = 8
        Me.lstDestinationShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCombinitions
        '
        Me.lstCombinitions.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCombinitions.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCombinitions.BackColor = System.Drawing.Color.Transparent
        Me.lstCombinitions.disableWhenChecked = False
        Me.lstCombinitions.HeadingLabelName = "lblCombinations"
        Me.lstCombinitions.HeadingText = "Combinations"
        Me.lstCombinitions.Location = New System.Drawing.Point(690, 8)
        Me.lstCombinitions.Name = "lstCombinitions"
        Me.lstCombinitions.ShopOwnerID = Nothing
        Me.lstCombinitions.ShowAddNewButton = False
        Me.lstCombinitions.ShowInverse = True
        Me.lstCombinitions.ShowMagnifierButton = False
        Me.lstCombinitions.ShowNoCheck = False
        Me.lstCombinitions.ShowResetAllButton = False
        Me.lstCombinitions.ShowSelectall = True
        Me.lstCombinitions.Size = New System.Drawing.Size(193, 249)
        Me.lstCombinitions.TabIndex = 4
        Me.lstCombinitions.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpProductCode
        '
        Me.grpProductCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductCode.Location = New System.Drawing.Point(453, 8)
        Me.grpProductCode.Name = "grpProductCode"
        Me.grpProductCode.Size = New System.Drawing.Size(214, 39)
        Me.grpProductCode.TabIndex = 3
        Me.grpProductCode.TabStop = False
        Me.grpProductCode.Text = "Select Product"
        '
        'lstSizes
        '
        Me.lstSizes.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSizes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSizes.BackColor = System.Drawing.Color.Transparent
        Me.lstSizes.disableWhenChecked = False
        Me.lstSizes.HeadingLabelName = "lblSizes"
        Me.lstSizes.HeadingText = "Sizes"
        Me.lstSizes.Location = New System.Drawing.Point(462, 47)
        Me.lstSizes.Name = "lstSizes"
        Me.lstSizes.ShopOwnerID = Nothing
        Me.lstSizes.ShowAddNewButton = False
        Me.lstSizes.ShowInverse = True
        Me.lstSizes.ShowMagnifierButton = False
        Me.lstSizes.ShowNoCheck = False
        Me.lstSizes.ShowResetAllButton = False
        Me.lstSizes.ShowSelectall = True
        Me.lstSizes.Size = New System.Drawing.Size(205, 204)
        Me.lstSizes.TabIndex = 3
        Me.lstSizes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'TabPgInvLevel
        '
        Me.TabPgInvLevel.Controls.Add(Me.GroupBox2)
        Me.TabPgInvLevel.Location = New System.Drawing.Point(4, 22)
        Me.TabPgInvLevel.Name = "TabPgInvLevel"
        Me.TabPgInvLevel.Size = New System.Drawing.Size(1020, 531)
        Me.TabPgInvLevel.TabIndex = 1
        Me.TabPgInvLevel.Text = "Inventory Level Selection"
        Me.TabPgInvLevel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkEnforce)
        Me.GroupBox2.Controls.Add(Me.grpInvLevelByShop)
        Me.GroupBox2.Controls.Add(Me.chkShowPrdDetail)
        Me.GroupBox2.Controls.Add(Me.chkAtLeastOne)
        Me.GroupBox2.Controls.Add(Me.grpInvLevel)
        Me.GroupBox2.Controls.Add(Me.btnInvLevelByShop)
        Me.GroupBox2.Controls.Add(Me.btnInvLevel)
        Me.GroupBox2.Controls.Add(Me.grd)
        Me.GroupBox2.Controls.Add(Me.chkIncludeSourceQty)
        Me.GroupBox2.Controls.Add(Me.btnStep)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 529)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'chkEnforce
        '
        Me.chkEnforce.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnforce.Location = New System.Drawing.Point(353, 13)
        Me.chkEnforce.Name = "chkEnforce"
        Me.chkEnforce.Size = New System.Drawing.Size(239, 24)
        Me.chkEnforce.TabIndex = 45
        Me.chkEnforce.Text = "Enforce Re-Order Point"
        Me.chkEnforce.UseVisualStyleBackColor = True
        '
        'grpInvLevelByShop
        '
        Me.grpInvLevelByShop.Controls.Add(Me.btnCancelShop)
        Me.grpInvLevelByShop.Controls.Add(Me.btnApplyShop)
        Me.grpInvLevelByShop.Controls.Add(Me.grdShopInv)
        Me.grpInvLevelByShop.Location = New System.Drawing.Point(558, 58)
        Me.grpInvLevelByShop.Name = "grpInvLevelByShop"
        Me.grpInvLevelByShop.Size = New System.Drawing.Size(344, 409)
        Me.grpInvLevelByShop.TabIndex = 44
        Me.grpInvLevelByShop.TabStop = False
        Me.grpInvLevelByShop.Text = "Direct Setting of Inventory Levels by Shop"
        Me.grpInvLevelByShop.Visible = False
        '
        'btnCancelShop
        '
        Me.btnCancelShop.Location = New System.Drawing.Point(253, 380)
        Me.btnCancelShop.Name = "btnCancelShop"
        Me.btnCancelShop.Size = New System.Drawing.Size(79, 23)
        Me.btnCancelShop.TabIndex = 43
        Me.btnCancelShop.Text = "Cancel"
        Me.btnCancelShop.UseVisualStyleBackColor = True
        '
        'btnApplyShop
        '
        Me.btnApplyShop.Location = New System.Drawing.Point(18, 380)
        Me.btnApplyShop.Name = "btnApplyShop"
        Me.btnApplyShop.Size = New System.Drawing.Size(79, 23)
        Me.btnApplyShop.TabIndex = 42
        Me.btnApplyShop.Text = "Apply"
        Me.btnApplyShop.UseVisualStyleBackColor = True
        '
        'grdShopInv
        '
        Me.grdShopInv.GroupByCaption = "Drag a column header here to group by that column"
        Me.grdShopInv.Images.Add(CType(resources.GetObject("grdShopInv.Images"), System.Drawing.Image))
        Me.grdShopInv.Location = New System.Drawing.Point(18, 19)
        Me.grdShopInv.Name = "grdShopInv"
        Me.grdShopInv.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.grdShopInv.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.grdShopInv.PreviewInfo.ZoomFactor = 75
        Me.grdShopInv.PrintInfo.PageSettings = CType(resources.GetObject("grdShopInv.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.grdShopInv.Size = New System.Drawing.Size(314, 355)
        Me.grdShopInv.TabIndex = 40
        Me.grdShopInv.Text = "C1TrueDBGrid1"
        Me.grdShopInv.PropBag = resources.GetString("grdShopInv.PropBag")
        '
        'chkShowPrdDetail
        '
        Me.chkShowPrdDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowPrdDetail.Location = New System.Drawing.Point(5, 13)
        Me.chkShowPrdDetail.Name = "chkShowPrdDetail"
        Me.chkShowPrdDetail.Size = New System.Drawing.Size(140, 24)
        Me.chkShowPrdDetail.TabIndex = 10
        Me.chkShowPrdDetail.Text = "Show Product Detail"
        Me.chkShowPrdDetail.UseVisualStyleBackColor = True
        '
        'chkAtLeastOne
        '
        Me.chkAtLeastOne.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAtLeastOne.Location = New System.Drawing.Point(675, 13)
        Me.chkAtLeastOne.Name = "chkAtLeastOne"
        Me.chkAtLeastOne.Size = New System.Drawing.Size(239, 24)
        Me.chkAtLeastOne.TabIndex = 10
        Me.chkAtLeastOne.Text = "Atleast One for Each Shop"
        Me.chkAtLeastOne.UseVisualStyleBackColor = True
        '
        'grpInvLevel
        '
        Me.grpInvLevel.Controls.Add(Me.Panel5)
        Me.grpInvLevel.Controls.Add(Me.Panel4)
        Me.grpInvLevel.Controls.Add(Me.Panel3)
        Me.grpInvLevel.Controls.Add(Me.btnCancelInvLevel)
        Me.grpInvLevel.Controls.Add(Me.btnApply)
        Me.grpInvLevel.Controls.Add(Me.Label5)
        Me.grpInvLevel.Controls.Add(Me.Label4)
        Me.grpInvLevel.Controls.Add(Me.Label3)
        Me.grpInvLevel.Location = New System.Drawing.Point(86, 125)
        Me.grpInvLevel.Name = "grpInvLevel"
        Me.grpInvLevel.Size = New System.Drawing.Size(368, 197)
        Me.grpInvLevel.TabIndex = 42
        Me.grpInvLevel.TabStop = False
        Me.grpInvLevel.Text = "Direct Setting of Inventory Levels"
        Me.grpInvLevel.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.optMin_First)
        Me.Panel5.Controls.Add(Me.optOpt_First)
        Me.Panel5.Controls.Add(Me.optMax_First)
        Me.Panel5.Controls.Add(Me.optClear_First)
        Me.Panel5.Location = New System.Drawing.Point(26, 32)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(308, 25)
        Me.Panel5.TabIndex = 45
        '
        'optMin_First
        '
        Me.optMin_First.AutoSize = True
        Me.optMin_First.Location = New System.Drawing.Point(15, 3)
        Me.optMin_First.Name = "optMin_First"
        Me.optMin_First.Size = New System.Drawing.Size(42, 17)
        Me.optMin_First.TabIndex = 1
        Me.optMin_First.TabStop = True
        Me.optMin_First.Text = "Min"
        Me.optMin_First.UseVisualStyleBackColor = True
        '
        'optOpt_First
        '
        Me.optOpt_First.AutoSize = True
        Me.optOpt_First.Location = New System.Drawing.Point(110, 3)
        Me.optOpt_First.Name = "optOpt_First"
        Me.optOpt_First.Size = New System.Drawing.Size(42, 17)
        Me.optOpt_First.TabIndex = 2
        Me.optOpt_First.TabStop = True
        Me.optOpt_First.Text = "Opt"
        Me.optOpt_First.UseVisualStyleBackColor = True
        '
        'optMax_First
        '
        Me.optMax_First.AutoSize = True
        Me.optMax_First.Location = New System.Drawing.Point(187, 3)
        Me.optMax_First.Name = "optMax_First"
        Me.optMax_First.Size = New System.Drawing.Size(45, 17)
        Me.optMax_First.TabIndex = 3
        Me.optMax_First.TabStop = True
        Me.optMax_First.Text = "Max"
        Me.optMax_First.UseVisualStyleBackColor = True
        '
        'optClear_First
        '
        Me.optClear_First.AutoSize = True
        Me.optClear_First.Location = New System.Drawing.Point(251, 3)
        Me.optClear_First.Name = "optClear_First"
        Me.optClear_First.Size = New System.Drawing.Size(49, 17)
        Me.optClear_First.TabIndex = 4
        Me.optClear_First.TabStop = True
        Me.optClear_First.Text = "Clear"
        Me.optClear_First.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.optMin_Second)
        Me.Panel4.Controls.Add(Me.optOpt_Second)
        Me.Panel4.Controls.Add(Me.optMax_Second)
        Me.Panel4.Controls.Add(Me.optClear_Second)
        Me.Panel4.Location = New System.Drawing.Point(26, 79)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(308, 23)
        Me.Panel4.TabIndex = 44
        '
        'optMin_Second
        '
        Me.optMin_Second.AutoSize = True
        Me.optMin_Second.Location = New System.Drawing.Point(15, 3)
        Me.optMin_Second.Name = "optMin_Second"
        Me.optMin_Second.Size = New System.Drawing.Size(42, 17)
        Me.optMin_Second.TabIndex = 6
        Me.optMin_Second.TabStop = True
        Me.optMin_Second.Text = "Min"
        Me.optMin_Second.UseVisualStyleBackColor = True
        '
        'optOpt_Second
        '
        Me.optOpt_Second.AutoSize = True
        Me.optOpt_Second.Location = New System.Drawing.Point(110, 3)
        Me.optOpt_Second.Name = "optOpt_Second"
        Me.optOpt_Second.Size = New System.Drawing.Size(42, 17)
        Me.optOpt_Second.TabIndex = 7
        Me.optOpt_Second.TabStop = True
        Me.optOpt_Second.Text = "Opt"
        Me.optOpt_Second.UseVisualStyleBackColor = True
        '
        'optMax_Second
        '
        Me.optMax_Second.AutoSize = True
        Me.optMax_Second.Location = New System.Drawing.Point(187, 3)
        Me.optMax_Second.Name = "optMax_Second"
        Me.optMax_Second.Size = New System.Drawing.Size(45, 17)
        Me.optMax_Second.TabIndex = 8
        Me.optMax_Second.TabStop = True
        Me.optMax_Second.Text = "Max"
        Me.optMax_Second.UseVisualStyleBackColor = True
        '
        'optClear_Second
        '
        Me.optClear_Second.AutoSize = True
        Me.optClear_Second.Location = New System.Drawing.Point(251, 3)
        Me.optClear_Second.Name = "optClear_Second"
        Me.optClear_Second.Size = New System.Drawing.Size(49, 17)
        Me.optClear_Second.TabIndex = 9
        Me.optClear_Second.TabStop = True
        Me.optClear_Second.Text = "Clear"
        Me.optClear_Second.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.optOpt_Third)
        Me.Panel3.Controls.Add(Me.optMin_Third)
        Me.Panel3.Controls.Add(Me.optMax_Third)
        Me.Panel3.Controls.Add(Me.optClear_Third)
        Me.Panel3.Location = New System.Drawing.Point(26, 127)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(308, 24)
        Me.Panel3.TabIndex = 43
        '
        'optOpt_Third
        '
        Me.optOpt_Third.AutoSize = True
        Me.optOpt_Third.Location = New System.Drawing.Point(110, 3)
        Me.optOpt_Third.Name = "optOpt_Third"
        Me.optOpt_Third.Size = New System.Drawing.Size(42, 17)
        Me.optOpt_Third.TabIndex = 12
        Me.optOpt_Third.TabStop = True
        Me.optOpt_Third.Text = "Opt"
        Me.optOpt_Third.UseVisualStyleBackColor = True
        '
        'optMin_Third
        '
        Me.optMin_Third.AutoSize = True
        Me.optMin_Third.Location = New System.Drawing.Point(15, 3)
        Me.optMin_Third.Name = "optMin_Third"
        Me.optMin_Third.Size = New System.Drawing.Size(42, 17)
        Me.optMin_Third.TabIndex = 11
        Me.optMin_Third.TabStop = True
        Me.optMin_Third.Text = "Min"
        Me.optMin_Third.UseVisualStyleBackColor = True
        '
        'optMax_Third
        '
        Me.optMax_Third.AutoSize = True
        Me.optMax_Third.Location = New System.Drawing.Point(187, 3)
        Me.optMax_Third.Name = "optMax_Third"
        Me.optMax_Third.Size = New System.Drawing.Size(45, 17)
        Me.optMax_Third.TabIndex = 13
        Me.optMax_Third.TabStop = True
        Me.optMax_Third.Text = "Max"
        Me.optMax_Third.UseVisualStyleBackColor = True
        '
        'optClear_Third
        '
        Me.optClear_Third.AutoSize = True
        Me.optClear_Third.Location = New System.Drawing.Point(251, 3)
        Me.optClear_Third.Name = "optClear_Third"
        Me.optClear_Third.Size = New System.Drawing.Size(49, 17)
        Me.optClear_Third.TabIndex = 14
        Me.optClear_Third.TabStop = True
        Me.optClear_Third.Text = "Clear"
        Me.optClear_Third.UseVisualStyleBackColor = True
        '
        'btnCancelInvLevel
        '
        Me.btnCancelInvLevel.Location = New System.Drawing.Point(247, 168)
        Me.btnCancelInvLevel.Name = "btnCancelInvLevel"
        Me.btnCancelInvLevel.Size = New System.Drawing.Size(79, 23)
        Me.btnCancelInvLevel.TabIndex = 42
        Me.btnCancelInvLevel.Text = "Cancel"
        Me.btnCancelInvLevel.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(26, 168)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(79, 23)
        Me.btnApply.TabIndex = 41
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "3rd"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "2nd"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Ist"
        '
        'btnInvLevelByShop
        '
        Me.btnInvLevelByShop.Location = New System.Drawing.Point(623, 500)
        Me.btnInvLevelByShop.Name = "btnInvLevelByShop"
        Me.btnInvLevelByShop.Size = New System.Drawing.Size(145, 23)
        Me.btnInvLevelByShop.TabIndex = 15
        Me.btnInvLevelByShop.Text = "Set Inv Level by Shop"
        Me.btnInvLevelByShop.UseVisualStyleBackColor = True
        '
        'btnInvLevel
        '
        Me.btnInvLevel.Location = New System.Drawing.Point(503, 500)
        Me.btnInvLevel.Name = "btnInvLevel"
        Me.btnInvLevel.Size = New System.Drawing.Size(114, 23)
        Me.btnInvLevel.TabIndex = 14
        Me.btnInvLevel.Text = "Set Inv Level"
        Me.btnInvLevel.UseVisualStyleBackColor = True
        '
        'grd
        '
        Me.grd.GroupByCaption = "Drag a column header here to group by that column"
        Me.grd.Images.Add(CType(resources.GetObject("grd.Images"), System.Drawing.Image))
        Me.grd.Location = New System.Drawing.Point(6, 43)
        Me.grd.Name = "grd"
        Me.grd.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.grd.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.grd.PreviewInfo.ZoomFactor = 75
        Me.grd.PrintInfo.PageSettings = CType(resources.GetObject("grd.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.grd.Size = New System.Drawing.Size(908, 450)
        Me.grd.TabIndex = 12
        Me.grd.Text = "C1TrueDBGrid1"
        Me.grd.PropBag = resources.GetString("grd.PropBag")
        '
        'chkIncludeSourceQty
        '
        Me.chkIncludeSourceQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeSourceQty.Location = New System.Drawing.Point(5, 499)
        Me.chkIncludeSourceQty.Name = "chkIncludeSourceQty"
        Me.chkIncludeSourceQty.Size = New System.Drawing.Size(239, 24)
        Me.chkIncludeSourceQty.TabIndex = 13
        Me.chkIncludeSourceQty.Text = "Include Source Order Quantity"
        Me.chkIncludeSourceQty.UseVisualStyleBackColor = True
        '
        'btnStep
        '
        Me.btnStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStep.Location = New System.Drawing.Point(804, 500)
        Me.btnStep.Name = "btnStep"
        Me.btnStep.Size = New System.Drawing.Size(110, 23)
        Me.btnStep.TabIndex = 16
        Me.btnStep.Text = "Move to Step 2"
        Me.btnStep.UseVisualStyleBackColor = True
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
        Me.Panel1.TabIndex = 4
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
        Me.btnCancel.TabIndex = 2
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
        Me.btnUpdate.TabIndex = 4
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
        Me.btnNew.TabIndex = 1
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmSTRByInvLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSTRInvLevel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSTRByInvLevel"
        Me.Text = "STR By Shp Inventory Level"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabSTRInvLevel.ResumeLayout(False)
        Me.TabPgSelection.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPgInvLevel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpInvLevelByShop.ResumeLayout(False)
        CType(Me.grdShopInv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInvLevel.ResumeLayout(False)
        Me.grpInvLevel.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabSTRInvLevel As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSelection As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSourceShopInvLevel As System.Windows.Forms.ComboBox
    Friend WithEvents UiCtrlProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents lstLineItems As Zenbevel.uiListControl
    Friend WithEvents cboSourceShop As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents lstCodes As Zenbevel.uiListControl
    Friend WithEvents lstDestinationShops As Zenbevel.uiListControl
    Friend WithEvents lstCombinitions As Zenbevel.uiListControl
    Friend WithEvents grpProductCode As System.Windows.Forms.GroupBox
    Friend WithEvents lstSizes As Zenbevel.uiListControl
    Friend WithEvents TabPgInvLevel As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStep As System.Windows.Forms.Button
    Friend WithEvents chkIncludeSourceQty As System.Windows.Forms.CheckBox
    Friend WithEvents chkAtLeastOne As System.Windows.Forms.CheckBox
    Friend WithEvents grd As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboShopPriority As System.Windows.Forms.ComboBox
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
    Friend WithEvents btnSetInvLevel As System.Windows.Forms.Button
    Friend WithEvents btnInvLevelByShop As System.Windows.Forms.Button
    Friend WithEvents btnInvLevel As System.Windows.Forms.Button
    Friend WithEvents grpInvLevel As System.Windows.Forms.GroupBox
    Friend WithEvents optOpt_First As System.Windows.Forms.RadioButton
    Friend WithEvents optMin_First As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optClear_Third As System.Windows.Forms.RadioButton
    Friend WithEvents optMax_Third As System.Windows.Forms.RadioButton
    Friend WithEvents optOpt_Third As System.Windows.Forms.RadioButton
    Friend WithEvents optMin_Third As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents optClear_Second As System.Windows.Forms.RadioButton
    Friend WithEvents optMax_Second As System.Windows.Forms.RadioButton
    Friend WithEvents optOpt_Second As System.Windows.Forms.RadioButton
    Friend WithEvents optMin_Second As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents optClear_First As System.Windows.Forms.RadioButton
    Friend WithEvents optMax_First As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancelInvLevel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkShowPrdDetail As System.Windows.Forms.CheckBox
    Friend WithEvents grpInvLevelByShop As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelShop As System.Windows.Forms.Button
    Friend WithEvents btnApplyShop As System.Windows.Forms.Button
    Friend WithEvents grdShopInv As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents chkEnforce As System.Windows.Forms.CheckBox
End Class
