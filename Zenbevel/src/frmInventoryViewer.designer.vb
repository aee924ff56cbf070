<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInventoryViewer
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
        Me.TabpgRecords = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar
        Me.TabGRN = New System.Windows.Forms.TabControl
        Me.TabPgPurchaseOrder = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnGenerateBarcode = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblProduct = New System.Windows.Forms.Label
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.chkInTransit = New System.Windows.Forms.CheckBox
        Me.chkPhysicalQty = New System.Windows.Forms.CheckBox
        Me.lstColors = New Zenbevel.uiListControl
        Me.lstSizes = New Zenbevel.uiListControl
        Me.lstLineItems = New Zenbevel.uiListControl
        Me.lstShops = New Zenbevel.uiListControl
        Me.lstProducts = New Zenbevel.uiListControl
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
        Me.TabpgRecords.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGRN.SuspendLayout()
        Me.TabPgPurchaseOrder.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabpgRecords
        '
        Me.TabpgRecords.Controls.Add(Me.GroupBox6)
        Me.TabpgRecords.Controls.Add(Me.GroupBox7)
        Me.TabpgRecords.Location = New System.Drawing.Point(4, 22)
        Me.TabpgRecords.Name = "TabpgRecords"
        Me.TabpgRecords.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpgRecords.Size = New System.Drawing.Size(1020, 535)
        Me.TabpgRecords.TabIndex = 1
        Me.TabpgRecords.Text = "Product(s) Stock View"
        Me.TabpgRecords.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1006, 79)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.grdAllRecords)
        Me.GroupBox7.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(7, 91)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(996, 438)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 392)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ColumnNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'TabGRN
        '
        Me.TabGRN.Controls.Add(Me.TabPgPurchaseOrder)
        Me.TabGRN.Controls.Add(Me.TabpgRecords)
        Me.TabGRN.Location = New System.Drawing.Point(0, 0)
        Me.TabGRN.Margin = New System.Windows.Forms.Padding(0)
        Me.TabGRN.Name = "TabGRN"
        Me.TabGRN.Padding = New System.Drawing.Point(0, 0)
        Me.TabGRN.SelectedIndex = 0
        Me.TabGRN.Size = New System.Drawing.Size(1028, 561)
        Me.TabGRN.TabIndex = 12
        '
        'TabPgPurchaseOrder
        '
        Me.TabPgPurchaseOrder.Controls.Add(Me.GroupBox1)
        Me.TabPgPurchaseOrder.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPurchaseOrder.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPurchaseOrder.Name = "TabPgPurchaseOrder"
        Me.TabPgPurchaseOrder.Size = New System.Drawing.Size(1020, 535)
        Me.TabPgPurchaseOrder.TabIndex = 0
        Me.TabPgPurchaseOrder.Text = "Select Product(s)/Shop(s) to view Stocks"
        Me.TabPgPurchaseOrder.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnGenerateBarcode)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lstColors)
        Me.GroupBox1.Controls.Add(Me.lstSizes)
        Me.GroupBox1.Controls.Add(Me.lstLineItems)
        Me.GroupBox1.Controls.Add(Me.lstShops)
        Me.GroupBox1.Controls.Add(Me.lstProducts)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 529)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'btnGenerateBarcode
        '
        Me.btnGenerateBarcode.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGenerateBarcode.Location = New System.Drawing.Point(856, 490)
        Me.btnGenerateBarcode.Name = "btnGenerateBarcode"
        Me.btnGenerateBarcode.Size = New System.Drawing.Size(115, 33)
        Me.btnGenerateBarcode.TabIndex = 13
        Me.btnGenerateBarcode.Text = "Generate Report >>>"
        Me.btnGenerateBarcode.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblProduct)
        Me.GroupBox2.Controls.Add(Me.uiCtrlProductCode)
        Me.GroupBox2.Controls.Add(Me.chkInTransit)
        Me.GroupBox2.Controls.Add(Me.chkPhysicalQty)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(626, 55)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(282, 21)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(100, 15)
        Me.lblProduct.TabIndex = 13
        Me.lblProduct.Text = "Product Code"
        '
        'uiCtrlProductCode
        '
        Me.uiCtrlProductCode.AllowHold = False
        Me.uiCtrlProductCode.ApplyLineItemFilter = False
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
        Me.uiCtrlProductCode.LineItemID = 0
        Me.uiCtrlProductCode.LineItemName = ""
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(393, 16)
        Me.uiCtrlProductCode.Name = "uiCtrlProductCode"
        Me.uiCtrlProductCode.NewMode = False
        Me.uiCtrlProductCode.Price = 0
        Me.uiCtrlProductCode.ProductCode = ""
        Me.uiCtrlProductCode.ProductCombinitionID = 0
        Me.uiCtrlProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.ProductID = 0
        Me.uiCtrlProductCode.ProductItemID = 0
        Me.uiCtrlProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.Size = New System.Drawing.Size(213, 20)
        Me.uiCtrlProductCode.SizeCode = ""
        Me.uiCtrlProductCode.SizeID = 0
        Me.uiCtrlProductCode.SizeName = ""
        Me.uiCtrlProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.uiCtrlProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.uiCtrlProductCode.Stock = 0
        Me.uiCtrlProductCode.TabIndex = 12
        Me.uiCtrlProductCode.Tag = Nothing
        Me.uiCtrlProductCode.VAT = 0
        '
        'chkInTransit
        '
        Me.chkInTransit.AutoSize = True
        Me.chkInTransit.Location = New System.Drawing.Point(141, 19)
        Me.chkInTransit.Name = "chkInTransit"
        Me.chkInTransit.Size = New System.Drawing.Size(67, 17)
        Me.chkInTransit.TabIndex = 0
        Me.chkInTransit.Text = "InTransit"
        Me.chkInTransit.UseVisualStyleBackColor = True
        '
        'chkPhysicalQty
        '
        Me.chkPhysicalQty.AutoSize = True
        Me.chkPhysicalQty.Location = New System.Drawing.Point(8, 19)
        Me.chkPhysicalQty.Name = "chkPhysicalQty"
        Me.chkPhysicalQty.Size = New System.Drawing.Size(84, 17)
        Me.chkPhysicalQty.TabIndex = 0
        Me.chkPhysicalQty.Text = "Physical Qty"
        Me.chkPhysicalQty.UseVisualStyleBackColor = True
        '
        'lstColors
        '
        Me.lstColors.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstColors.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstColors.BackColor = System.Drawing.Color.Transparent
        Me.lstColors.disableWhenChecked = False
        Me.lstColors.HeadingLabelName = Nothing
        Me.lstColors.HeadingText = "Color"
        Me.lstColors.Location = New System.Drawing.Point(771, 279)
        Me.lstColors.Name = "lstColors"
        Me.lstColors.ShowAddNewButton = False
        Me.lstColors.ShowInverse = True
        Me.lstColors.ShowMagnifierButton = False
        Me.lstColors.ShowNoCheck = False
        Me.lstColors.ShowResetAllButton = False
        Me.lstColors.ShowSelectall = True
        Me.lstColors.Size = New System.Drawing.Size(227, 192)
        Me.lstColors.TabIndex = 0
        Me.lstColors.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstSizes
        '
        Me.lstSizes.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSizes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSizes.BackColor = System.Drawing.Color.Transparent
        Me.lstSizes.disableWhenChecked = False
        Me.lstSizes.HeadingLabelName = Nothing
        Me.lstSizes.HeadingText = "Size"
        Me.lstSizes.Location = New System.Drawing.Point(771, 80)
        Me.lstSizes.Name = "lstSizes"
        Me.lstSizes.ShowAddNewButton = False
        Me.lstSizes.ShowInverse = True
        Me.lstSizes.ShowMagnifierButton = False
        Me.lstSizes.ShowNoCheck = False
        Me.lstSizes.ShowResetAllButton = False
        Me.lstSizes.ShowSelectall = True
        Me.lstSizes.Size = New System.Drawing.Size(227, 181)
        Me.lstSizes.TabIndex = 0
        Me.lstSizes.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstLineItems
        '
        Me.lstLineItems.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstLineItems.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstLineItems.BackColor = System.Drawing.Color.Transparent
        Me.lstLineItems.disableWhenChecked = False
        Me.lstLineItems.HeadingLabelName = Nothing
        Me.lstLineItems.HeadingText = "Line Items"
        Me.lstLineItems.Location = New System.Drawing.Point(270, 80)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.ShowAddNewButton = False
        Me.lstLineItems.ShowInverse = True
        Me.lstLineItems.ShowMagnifierButton = False
        Me.lstLineItems.ShowNoCheck = False
        Me.lstLineItems.ShowResetAllButton = False
        Me.lstLineItems.ShowSelectall = True
        Me.lstLineItems.Size = New System.Drawing.Size(227, 391)
        Me.lstLineItems.TabIndex = 0
        Me.lstLineItems.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstShops
        '
        Me.lstShops.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShops.BackColor = System.Drawing.Color.Transparent
        Me.lstShops.disableWhenChecked = False
        Me.lstShops.HeadingLabelName = Nothing
        Me.lstShops.HeadingText = "Shops"
        Me.lstShops.Location = New System.Drawing.Point(15, 80)
        Me.lstShops.Name = "lstShops"
        Me.lstShops.ShowAddNewButton = False
        Me.lstShops.ShowInverse = True
        Me.lstShops.ShowMagnifierButton = False
        Me.lstShops.ShowNoCheck = False
        Me.lstShops.ShowResetAllButton = False
        Me.lstShops.ShowSelectall = True
        Me.lstShops.Size = New System.Drawing.Size(227, 391)
        Me.lstShops.TabIndex = 0
        Me.lstShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProducts
        '
        Me.lstProducts.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProducts.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProducts.BackColor = System.Drawing.Color.Transparent
        Me.lstProducts.disableWhenChecked = False
        Me.lstProducts.HeadingLabelName = Nothing
        Me.lstProducts.HeadingText = "Products"
        Me.lstProducts.Location = New System.Drawing.Point(512, 80)
        Me.lstProducts.Name = "lstProducts"
        Me.lstProducts.ShowAddNewButton = False
        Me.lstProducts.ShowInverse = True
        Me.lstProducts.ShowMagnifierButton = False
        Me.lstProducts.ShowNoCheck = False
        Me.lstProducts.ShowResetAllButton = False
        Me.lstProducts.ShowSelectall = True
        Me.lstProducts.Size = New System.Drawing.Size(227, 391)
        Me.lstProducts.TabIndex = 0
        Me.lstProducts.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        Me.Panel1.TabIndex = 13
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
        Me.btnFirst.TabIndex = 6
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
        Me.btnNext.TabIndex = 8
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
        Me.btnLast.TabIndex = 9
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
        'frmInventoryViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabGRN)
        Me.Name = "frmInventoryViewer"
        Me.Text = "frmInventoryViewer"
        Me.TabpgRecords.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGRN.ResumeLayout(False)
        Me.TabPgPurchaseOrder.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabpgRecords As System.Windows.Forms.TabPage
    Friend WithEvents TabGRN As System.Windows.Forms.TabControl
    Friend WithEvents TabPgPurchaseOrder As System.Windows.Forms.TabPage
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
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar2 As Zenbevel.uiCtrlGridBar
    Friend WithEvents lstShops As Zenbevel.uiListControl
    Friend WithEvents lstProducts As Zenbevel.uiListControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstColors As Zenbevel.uiListControl
    Friend WithEvents lstSizes As Zenbevel.uiListControl
    Friend WithEvents lstLineItems As Zenbevel.uiListControl
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkInTransit As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhysicalQty As System.Windows.Forms.CheckBox
    Friend WithEvents btnGenerateBarcode As System.Windows.Forms.Button
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents uiCtrlProductCode As Zenbevel.uiCtrlProductCode

End Class
