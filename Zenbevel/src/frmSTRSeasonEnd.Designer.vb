<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSTRSeasonEnd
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
        Me.TabBlockProducts = New System.Windows.Forms.TabControl
        Me.TabPgBlockProducts = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSourceShopInvLevel = New System.Windows.Forms.ComboBox
        Me.UiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.lstLineItems = New Zenbevel.uiListControl
        Me.btnStep = New System.Windows.Forms.Button
        Me.cboDestinationShop = New System.Windows.Forms.ComboBox
        Me.lblPayment = New System.Windows.Forms.Label
        Me.lstCodes = New Zenbevel.uiListControl
        Me.lstSourceShops = New Zenbevel.uiListControl
        Me.lstCombinitions = New Zenbevel.uiListControl
        Me.grpProductCode = New System.Windows.Forms.GroupBox
        Me.lstSizes = New Zenbevel.uiListControl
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
        Me.TabBlockProducts.SuspendLayout()
        Me.TabPgBlockProducts.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabBlockProducts
        '
        Me.TabBlockProducts.Controls.Add(Me.TabPgBlockProducts)
        Me.TabBlockProducts.Location = New System.Drawing.Point(0, 0)
        Me.TabBlockProducts.Margin = New System.Windows.Forms.Padding(0)
        Me.TabBlockProducts.Name = "TabBlockProducts"
        Me.TabBlockProducts.Padding = New System.Drawing.Point(0, 0)
        Me.TabBlockProducts.SelectedIndex = 0
        Me.TabBlockProducts.Size = New System.Drawing.Size(1028, 553)
        Me.TabBlockProducts.TabIndex = 1
        '
        'TabPgBlockProducts
        '
        Me.TabPgBlockProducts.Controls.Add(Me.GroupBox1)
        Me.TabPgBlockProducts.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBlockProducts.Name = "TabPgBlockProducts"
        Me.TabPgBlockProducts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgBlockProducts.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgBlockProducts.TabIndex = 0
        Me.TabPgBlockProducts.Text = "Season End Stock Out"
        Me.TabPgBlockProducts.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 519)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.cboSourceShopInvLevel)
        Me.Panel2.Controls.Add(Me.UiCtrlProductCode)
        Me.Panel2.Controls.Add(Me.lstLineItems)
        Me.Panel2.Controls.Add(Me.btnStep)
        Me.Panel2.Controls.Add(Me.cboDestinationShop)
        Me.Panel2.Controls.Add(Me.lblPayment)
        Me.Panel2.Controls.Add(Me.lstCodes)
        Me.Panel2.Controls.Add(Me.lstSourceShops)
        Me.Panel2.Controls.Add(Me.lstCombinitions)
        Me.Panel2.Controls.Add(Me.grpProductCode)
        Me.Panel2.Controls.Add(Me.lstSizes)
        Me.Panel2.Location = New System.Drawing.Point(6, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(985, 507)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 457)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 15)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Source Shop Inv. Level"
        '
        'cboSourceShopInvLevel
        '
        Me.cboSourceShopInvLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSourceShopInvLevel.FormattingEnabled = True
        Me.cboSourceShopInvLevel.Location = New System.Drawing.Point(3, 475)
        Me.cboSourceShopInvLevel.Name = "cboSourceShopInvLevel"
        Me.cboSourceShopInvLevel.Size = New System.Drawing.Size(182, 21)
        Me.cboSourceShopInvLevel.TabIndex = 6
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
        Me.UiCtrlProductCode.Location = New System.Drawing.Point(462, 21)
        Me.UiCtrlProductCode.Name = "UiCtrlProductCode"
        Me.UiCtrlProductCode.NewMode = False
        Me.UiCtrlProductCode.Price = 0.0R
        Me.UiCtrlProductCode.ProductCode = ""
        Me.UiCtrlProductCode.ProductCombinitionID = 0
        Me.UiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.ProductID = 0
        Me.UiCtrlProductCode.ProductItemID = 0
        Me.UiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode.SessionQty = 0.0R
        Me.UiCtrlProductCode.Size = New System.Drawing.Size(201, 20)
        Me.UiCtrlProductCode.SizeCode = ""
        Me.UiCtrlProductCode.SizeID = 0
        Me.UiCtrlProductCode.SizeName = ""
        Me.UiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode.Stock = 0.0R
        Me.UiCtrlProductCode.TabIndex = 2
        Me.UiCtrlProductCode.Tag = ""
        Me.UiCtrlProductCode.UsingForSessions = False
        Me.UiCtrlProductCode.VAT = 0.0R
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
        Me.lstLineItems.Size = New System.Drawing.Size(182, 220)
        Me.lstLineItems.TabIndex = 0
        Me.lstLineItems.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'btnStep
        '
        Me.btnStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStep.Location = New System.Drawing.Point(829, 472)
        Me.btnStep.Name = "btnStep"
        Me.btnStep.Size = New System.Drawing.Size(110, 23)
        Me.btnStep.TabIndex = 8
        Me.btnStep.Text = "Move to Step 2"
        Me.btnStep.UseVisualStyleBackColor = True
        '
        'cboDestinationShop
        '
        Me.cboDestinationShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDestinationShop.FormattingEnabled = True
        Me.cboDestinationShop.Location = New System.Drawing.Point(6, 252)
        Me.cboDestinationShop.Name = "cboDestinationShop"
        Me.cboDestinationShop.Size = New System.Drawing.Size(214, 21)
        Me.cboDestinationShop.TabIndex = 5
        Me.cboDestinationShop.Tag = "IsRequired"
        '
        'lblPayment
        '
        Me.lblPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayment.Location = New System.Drawing.Point(4, 234)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(132, 15)
        Me.lblPayment.TabIndex = 21
        Me.lblPayment.Text = "Destination Shop"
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
        Me.lstCodes.Size = New System.Drawing.Size(182, 225)
        Me.lstCodes.TabIndex = 1
        Me.lstCodes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstSourceShops
        '
        Me.lstSourceShops.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSourceShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSourceShops.BackColor = System.Drawing.Color.Transparent
        Me.lstSourceShops.disableWhenChecked = False
        Me.lstSourceShops.HeadingLabelName = "lblShops"
        Me.lstSourceShops.HeadingText = "Source Shops"
        Me.lstSourceShops.Location = New System.Drawing.Point(242, 234)
        Me.lstSourceShops.Name = "lstSourceShops"
        Me.lstSourceShops.ShopOwnerID = Nothing
        Me.lstSourceShops.ShowAddNewButton = False
        Me.lstSourceShops.ShowInverse = True
        Me.lstSourceShops.ShowMagnifierButton = False
        Me.lstSourceShops.ShowNoCheck = False
        Me.lstSourceShops.ShowResetAllButton = False
        Me.lstSourceShops.ShowSelectall = True
        Me.lstSourceShops.Size = New System.Drawing.Size(182, 210)
        Me.lstSourceShops.TabIndex = 7
        Me.lstSourceShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        Me.lstCombinitions.Size = New System.Drawing.Size(193, 220)
        Me.lstCombinitions.TabIndex = 4
        Me.lstCombinitions.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpProductCode
        '
        Me.grpProductCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductCode.Location = New System.Drawing.Point(462, 8)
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
        Me.lstSizes.Size = New System.Drawing.Size(205, 181)
        Me.lstSizes.TabIndex = 3
        Me.lstSizes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        'frmSTRSeasonEnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabBlockProducts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSTRSeasonEnd"
        Me.Text = "Season End Stock Out"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabBlockProducts.ResumeLayout(False)
        Me.TabPgBlockProducts.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabBlockProducts As System.Windows.Forms.TabControl
    Friend WithEvents TabPgBlockProducts As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstCodes As Zenbevel.uiListControl
    Friend WithEvents lstSourceShops As Zenbevel.uiListControl
    Friend WithEvents lstCombinitions As Zenbevel.uiListControl
    Friend WithEvents grpProductCode As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents lstSizes As Zenbevel.uiListControl
    Friend WithEvents cboDestinationShop As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents btnStep As System.Windows.Forms.Button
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
    Friend WithEvents lstLineItems As Zenbevel.uiListControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSourceShopInvLevel As System.Windows.Forms.ComboBox
End Class
