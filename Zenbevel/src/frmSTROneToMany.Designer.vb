<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSTROneToMany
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
        Me.TabCustomerPayment = New System.Windows.Forms.TabControl
        Me.TabPgCustomerPayment = New System.Windows.Forms.TabPage
        Me.chkIncludeSourceQty = New System.Windows.Forms.CheckBox
        Me.btnStep = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnResetShops = New System.Windows.Forms.Button
        Me.btnUpdateGrid = New System.Windows.Forms.Button
        Me.grdShops = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lstLineItems = New Zenbevel.uiListControl
        Me.lstCombinitions = New Zenbevel.uiListControl
        Me.lstSizes = New Zenbevel.uiListControl
        Me.lstCodes = New Zenbevel.uiListControl
        Me.lstDestShops = New Zenbevel.uiListControl
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboSourceShop = New System.Windows.Forms.ComboBox
        Me.cboTemplate = New System.Windows.Forms.ComboBox
        Me.lblPayment = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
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
        Me.TabCustomerPayment.SuspendLayout()
        Me.TabPgCustomerPayment.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdShops, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCustomerPayment
        '
        Me.TabCustomerPayment.Controls.Add(Me.TabPgCustomerPayment)
        Me.TabCustomerPayment.Location = New System.Drawing.Point(0, 0)
        Me.TabCustomerPayment.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCustomerPayment.Name = "TabCustomerPayment"
        Me.TabCustomerPayment.Padding = New System.Drawing.Point(0, 0)
        Me.TabCustomerPayment.SelectedIndex = 0
        Me.TabCustomerPayment.Size = New System.Drawing.Size(1028, 552)
        Me.TabCustomerPayment.TabIndex = 2
        '
        'TabPgCustomerPayment
        '
        Me.TabPgCustomerPayment.Controls.Add(Me.chkIncludeSourceQty)
        Me.TabPgCustomerPayment.Controls.Add(Me.btnStep)
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox2)
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox1)
        Me.TabPgCustomerPayment.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerPayment.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerPayment.Name = "TabPgCustomerPayment"
        Me.TabPgCustomerPayment.Size = New System.Drawing.Size(1020, 526)
        Me.TabPgCustomerPayment.TabIndex = 0
        Me.TabPgCustomerPayment.Text = "Single Source - Multiple Destination"
        Me.TabPgCustomerPayment.UseVisualStyleBackColor = True
        '
        'chkIncludeSourceQty
        '
        Me.chkIncludeSourceQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeSourceQty.Location = New System.Drawing.Point(15, 498)
        Me.chkIncludeSourceQty.Name = "chkIncludeSourceQty"
        Me.chkIncludeSourceQty.Size = New System.Drawing.Size(239, 24)
        Me.chkIncludeSourceQty.TabIndex = 11
        Me.chkIncludeSourceQty.Text = "Include Source Order Quantity"
        Me.chkIncludeSourceQty.UseVisualStyleBackColor = True
        '
        'btnStep
        '
        Me.btnStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStep.Location = New System.Drawing.Point(878, 498)
        Me.btnStep.Name = "btnStep"
        Me.btnStep.Size = New System.Drawing.Size(110, 23)
        Me.btnStep.TabIndex = 12
        Me.btnStep.Text = "Move to Step 2"
        Me.btnStep.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnResetShops)
        Me.GroupBox2.Controls.Add(Me.btnUpdateGrid)
        Me.GroupBox2.Controls.Add(Me.grdShops)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 243)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1001, 252)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'btnResetShops
        '
        Me.btnResetShops.Location = New System.Drawing.Point(107, 12)
        Me.btnResetShops.Name = "btnResetShops"
        Me.btnResetShops.Size = New System.Drawing.Size(75, 23)
        Me.btnResetShops.TabIndex = 9
        Me.btnResetShops.Tag = "Reset Shop grid According to Selected Shop(s)"
        Me.btnResetShops.Text = "Reset Shop grid According to Selected Shop(s)"
        Me.btnResetShops.UseVisualStyleBackColor = True
        '
        'btnUpdateGrid
        '
        Me.btnUpdateGrid.Location = New System.Drawing.Point(26, 12)
        Me.btnUpdateGrid.Name = "btnUpdateGrid"
        Me.btnUpdateGrid.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdateGrid.TabIndex = 9
        Me.btnUpdateGrid.Tag = "Update Shop grid According to Selected Shop(s)"
        Me.btnUpdateGrid.Text = "Update Shop grid According to Selected Shop(s)"
        Me.btnUpdateGrid.UseVisualStyleBackColor = True
        '
        'grdShops
        '
        Me.grdShops.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdShops.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Default
        Me.grdShops.EmptyRows = True
        Me.grdShops.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdShops.GroupByBoxVisible = False
        Me.grdShops.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdShops.Location = New System.Drawing.Point(3, 35)
        Me.grdShops.Name = "grdShops"
        Me.grdShops.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdShops.Size = New System.Drawing.Size(986, 212)
        Me.grdShops.TabIndex = 10
        Me.grdShops.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdShops.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstLineItems)
        Me.GroupBox1.Controls.Add(Me.lstCombinitions)
        Me.GroupBox1.Controls.Add(Me.lstSizes)
        Me.GroupBox1.Controls.Add(Me.lstCodes)
        Me.GroupBox1.Controls.Add(Me.lstDestShops)
        Me.GroupBox1.Controls.Add(Me.uiCtrlProductCode)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboSourceShop)
        Me.GroupBox1.Controls.Add(Me.cboTemplate)
        Me.GroupBox1.Controls.Add(Me.lblPayment)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 242)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lstLineItems
        '
        Me.lstLineItems.AddWhichConfiguration = CType(9999, Global.Utility.Utility.EnumProjectForms)
        Me.lstLineItems.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstLineItems.BackColor = System.Drawing.Color.Transparent
        Me.lstLineItems.disableWhenChecked = False
        Me.lstLineItems.HeadingLabelName = "lblCodes"
        Me.lstLineItems.HeadingText = "Line Item"
        Me.lstLineItems.Location = New System.Drawing.Point(240, 60)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.ShopOwnerID = Nothing
        Me.lstLineItems.ShowAddNewButton = False
        Me.lstLineItems.ShowInverse = True
        Me.lstLineItems.ShowMagnifierButton = False
        Me.lstLineItems.ShowNoCheck = False
        Me.lstLineItems.ShowResetAllButton = False
        Me.lstLineItems.ShowSelectall = True
        Me.lstLineItems.Size = New System.Drawing.Size(182, 171)
        Me.lstLineItems.TabIndex = 4
        Me.lstLineItems.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCombinitions
        '
        Me.lstCombinitions.AddWhichConfiguration = CType(9999, Global.Utility.Utility.EnumProjectForms)
        Me.lstCombinitions.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCombinitions.BackColor = System.Drawing.Color.Transparent
        Me.lstCombinitions.disableWhenChecked = False
        Me.lstCombinitions.HeadingLabelName = "lblCombinations"
        Me.lstCombinitions.HeadingText = "Combinations"
        Me.lstCombinitions.Location = New System.Drawing.Point(786, 19)
        Me.lstCombinitions.Name = "lstCombinitions"
        Me.lstCombinitions.ShopOwnerID = Nothing
        Me.lstCombinitions.ShowAddNewButton = False
        Me.lstCombinitions.ShowInverse = True
        Me.lstCombinitions.ShowMagnifierButton = False
        Me.lstCombinitions.ShowNoCheck = False
        Me.lstCombinitions.ShowResetAllButton = False
        Me.lstCombinitions.ShowSelectall = True
        Me.lstCombinitions.Size = New System.Drawing.Size(193, 212)
        Me.lstCombinitions.TabIndex = 7
        Me.lstCombinitions.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstSizes
        '
        Me.lstSizes.AddWhichConfiguration = CType(9999, Global.Utility.Utility.EnumProjectForms)
        Me.lstSizes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSizes.BackColor = System.Drawing.Color.Transparent
        Me.lstSizes.disableWhenChecked = False
        Me.lstSizes.HeadingLabelName = "lblSizes"
        Me.lstSizes.HeadingText = "Sizes"
        Me.lstSizes.Location = New System.Drawing.Point(624, 19)
        Me.lstSizes.Name = "lstSizes"
        Me.lstSizes.ShopOwnerID = Nothing
        Me.lstSizes.ShowAddNewButton = False
        Me.lstSizes.ShowInverse = True
        Me.lstSizes.ShowMagnifierButton = False
        Me.lstSizes.ShowNoCheck = False
        Me.lstSizes.ShowResetAllButton = False
        Me.lstSizes.ShowSelectall = True
        Me.lstSizes.Size = New System.Drawing.Size(156, 212)
        Me.lstSizes.TabIndex = 6
        Me.lstSizes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCodes
        '
        Me.lstCodes.AddWhichConfiguration = CType(9999, Global.Utility.Utility.EnumProjectForms)
        Me.lstCodes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCodes.BackColor = System.Drawing.Color.Transparent
        Me.lstCodes.disableWhenChecked = False
        Me.lstCodes.HeadingLabelName = "lblCodes"
        Me.lstCodes.HeadingText = "Codes"
        Me.lstCodes.Location = New System.Drawing.Point(428, 15)
        Me.lstCodes.Name = "lstCodes"
        Me.lstCodes.ShopOwnerID = Nothing
        Me.lstCodes.ShowAddNewButton = False
        Me.lstCodes.ShowInverse = True
        Me.lstCodes.ShowMagnifierButton = True
        Me.lstCodes.ShowNoCheck = False
        Me.lstCodes.ShowResetAllButton = True
        Me.lstCodes.ShowSelectall = True
        Me.lstCodes.Size = New System.Drawing.Size(182, 216)
        Me.lstCodes.TabIndex = 5
        Me.lstCodes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstDestShops
        '
        Me.lstDestShops.AddWhichConfiguration = CType(9999, Global.Utility.Utility.EnumProjectForms)
        Me.lstDestShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstDestShops.BackColor = System.Drawing.Color.Transparent
        Me.lstDestShops.disableWhenChecked = False
        Me.lstDestShops.HeadingLabelName = "s"
        Me.lstDestShops.HeadingText = "Destination Shops"
        Me.lstDestShops.Location = New System.Drawing.Point(3, 100)
        Me.lstDestShops.Name = "lstDestShops"
        Me.lstDestShops.ShopOwnerID = Nothing
        Me.lstDestShops.ShowAddNewButton = False
        Me.lstDestShops.ShowInverse = True
        Me.lstDestShops.ShowMagnifierButton = False
        Me.lstDestShops.ShowNoCheck = False
        Me.lstDestShops.ShowResetAllButton = False
        Me.lstDestShops.ShowSelectall = True
        Me.lstDestShops.Size = New System.Drawing.Size(214, 131)
        Me.lstDestShops.TabIndex = 2
        Me.lstDestShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'uiCtrlProductCode
        '
        Me.uiCtrlProductCode.AllowHold = False
        Me.uiCtrlProductCode.ApplyLineItemFilter = False
        Me.uiCtrlProductCode.BackColor = System.Drawing.Color.White
        Me.uiCtrlProductCode.ClearAfterSelection = True
        Me.uiCtrlProductCode.CombinitionCode = ""
        Me.uiCtrlProductCode.CombinitionID = 0
        Me.uiCtrlProductCode.CombinitionName = ""
        Me.uiCtrlProductCode.CostPrice = 0
        Me.uiCtrlProductCode.CustomerBarCodeEnabled = False
        Me.uiCtrlProductCode.EditMask = Nothing
        Me.uiCtrlProductCode.FilterByLineItemCombo = Nothing
        Me.uiCtrlProductCode.IsNewRecord = False
        Me.uiCtrlProductCode.KeepFocus = True
        Me.uiCtrlProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.LastSelectedLineItem = Nothing
        Me.uiCtrlProductCode.LineItemID = 0
        Me.uiCtrlProductCode.LineItemName = ""
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(245, 34)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = False
        Me.uiCtrlProductCode.Price = 0
        Me.uiCtrlProductCode.ProductCode = ""
        Me.uiCtrlProductCode.ProductCombinitionID = 0
        Me.uiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductID = 0
        Me.uiCtrlProductCode.ProductItemID = 0
        Me.uiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SessionQty = 0
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(148, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.Stock = 0
        Me.uiCtrlProductCode.TabIndex = 3
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.VAT = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(249, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 15)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Products Code"
        '
        'cboSourceShop
        '
        Me.cboSourceShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSourceShop.FormattingEnabled = True
        Me.cboSourceShop.Location = New System.Drawing.Point(6, 75)
        Me.cboSourceShop.Name = "cboSourceShop"
        Me.cboSourceShop.Size = New System.Drawing.Size(149, 21)
        Me.cboSourceShop.TabIndex = 1
        Me.cboSourceShop.Tag = "IsRequired"
        '
        'cboTemplate
        '
        Me.cboTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplate.FormattingEnabled = True
        Me.cboTemplate.Location = New System.Drawing.Point(6, 33)
        Me.cboTemplate.Name = "cboTemplate"
        Me.cboTemplate.Size = New System.Drawing.Size(149, 21)
        Me.cboTemplate.TabIndex = 0
        Me.cboTemplate.Tag = "IsRequired"
        '
        'lblPayment
        '
        Me.lblPayment.Location = New System.Drawing.Point(9, 57)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(77, 15)
        Me.lblPayment.TabIndex = 2
        Me.lblPayment.Text = "Source Shop"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(9, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(98, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Existing Template"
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
        Me.Panel1.TabIndex = 3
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
        'frmSTROneToMany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCustomerPayment)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSTROneToMany"
        Me.Text = "Single Source - Multiple Destination"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCustomerPayment.ResumeLayout(False)
        Me.TabPgCustomerPayment.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdShops, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCustomerPayment As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCustomerPayment As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStep As System.Windows.Forms.Button
    Friend WithEvents grdShops As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiCtrlProductCode As uiCtrlProductCode
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboSourceShop As System.Windows.Forms.ComboBox
    Friend WithEvents cboTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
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
    Friend WithEvents lstDestShops As uiListControl
    Friend WithEvents lstCodes As uiListControl
    Friend WithEvents lstCombinitions As uiListControl
    Friend WithEvents lstSizes As uiListControl
    Friend WithEvents lstLineItems As uiListControl
    Friend WithEvents btnUpdateGrid As System.Windows.Forms.Button
    Friend WithEvents btnResetShops As System.Windows.Forms.Button
    Friend WithEvents chkIncludeSourceQty As System.Windows.Forms.CheckBox
End Class
