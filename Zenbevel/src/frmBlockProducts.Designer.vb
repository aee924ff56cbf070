<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlockProducts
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
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabBlockProducts = New System.Windows.Forms.TabControl()
        Me.TabPgBlockProducts = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.chkBlock = New System.Windows.Forms.CheckBox()
        Me.lstLineItems = New System.Windows.Forms.ListBox()
        Me.lstCodes = New Zenbevel.uiListControl()
        Me.lstShops = New Zenbevel.uiListControl()
        Me.lstCombinitions = New Zenbevel.uiListControl()
        Me.grpProductCode = New System.Windows.Forms.GroupBox()
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode()
        Me.lstSizes = New Zenbevel.uiListControl()
        Me.TabResults = New System.Windows.Forms.TabControl()
        Me.TabPgProductWise = New System.Windows.Forms.TabPage()
        Me.grdProductWise = New Janus.Windows.GridEX.GridEX()
        Me.TabPgShopwise = New System.Windows.Forms.TabPage()
        Me.grdShopWise = New Janus.Windows.GridEX.GridEX()
        Me.Panel1.SuspendLayout()
        Me.TabBlockProducts.SuspendLayout()
        Me.TabPgBlockProducts.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpProductCode.SuspendLayout()
        Me.TabResults.SuspendLayout()
        Me.TabPgProductWise.SuspendLayout()
        CType(Me.grdProductWise, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgShopwise.SuspendLayout()
        CType(Me.grdShopWise, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 3)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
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
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 3)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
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
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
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
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
        '
        'TabBlockProducts
        '
        Me.TabBlockProducts.Controls.Add(Me.TabPgBlockProducts)
        Me.TabBlockProducts.Location = New System.Drawing.Point(0, 0)
        Me.TabBlockProducts.Margin = New System.Windows.Forms.Padding(0)
        Me.TabBlockProducts.Name = "TabBlockProducts"
        Me.TabBlockProducts.Padding = New System.Drawing.Point(0, 0)
        Me.TabBlockProducts.SelectedIndex = 0
        Me.TabBlockProducts.Size = New System.Drawing.Size(1028, 552)
        Me.TabBlockProducts.TabIndex = 0
        '
        'TabPgBlockProducts
        '
        Me.TabPgBlockProducts.Controls.Add(Me.GroupBox1)
        Me.TabPgBlockProducts.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBlockProducts.Name = "TabPgBlockProducts"
        Me.TabPgBlockProducts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgBlockProducts.Size = New System.Drawing.Size(1020, 526)
        Me.TabPgBlockProducts.TabIndex = 0
        Me.TabPgBlockProducts.Text = "Block Products"
        Me.TabPgBlockProducts.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.TabResults)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 516)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 284)
        Me.UiCtrlGridBar1.MyGrid = Nothing
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(985, 25)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnRefresh)
        Me.Panel2.Controls.Add(Me.chkBlock)
        Me.Panel2.Controls.Add(Me.lstLineItems)
        Me.Panel2.Controls.Add(Me.lstCodes)
        Me.Panel2.Controls.Add(Me.lstShops)
        Me.Panel2.Controls.Add(Me.lstCombinitions)
        Me.Panel2.Controls.Add(Me.grpProductCode)
        Me.Panel2.Controls.Add(Me.lstSizes)
        Me.Panel2.Location = New System.Drawing.Point(6, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(985, 272)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Line Items"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(328, 239)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(92, 21)
        Me.btnRefresh.TabIndex = 7
        Me.btnRefresh.Tag = ""
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'chkBlock
        '
        Me.chkBlock.AutoSize = True
        Me.chkBlock.BackColor = System.Drawing.SystemColors.ControlText
        Me.chkBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlock.ForeColor = System.Drawing.Color.Red
        Me.chkBlock.Location = New System.Drawing.Point(426, 240)
        Me.chkBlock.Name = "chkBlock"
        Me.chkBlock.Size = New System.Drawing.Size(122, 17)
        Me.chkBlock.TabIndex = 8
        Me.chkBlock.Text = "Block                "
        Me.chkBlock.UseVisualStyleBackColor = False
        '
        'lstLineItems
        '
        Me.lstLineItems.FormattingEnabled = True
        Me.lstLineItems.Location = New System.Drawing.Point(7, 19)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.Size = New System.Drawing.Size(138, 238)
        Me.lstLineItems.TabIndex = 1
        '
        'lstCodes
        '
        Me.lstCodes.AddWhichConfiguration = CType(9999, Utility.EnumProjectForms)
        Me.lstCodes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCodes.BackColor = System.Drawing.Color.Transparent
        Me.lstCodes.disableWhenChecked = False
        Me.lstCodes.HeadingLabelName = "lblCodes"
        Me.lstCodes.HeadingText = "Codes"
        Me.lstCodes.Location = New System.Drawing.Point(155, 4)
        Me.lstCodes.Name = "lstCodes"
        Me.lstCodes.ShowAddNewButton = False
        Me.lstCodes.ShowInverse = True
        Me.lstCodes.ShowMagnifierButton = True
        Me.lstCodes.ShowNoCheck = False
        Me.lstCodes.ShowResetAllButton = True
        Me.lstCodes.ShowSelectall = True
        Me.lstCodes.Size = New System.Drawing.Size(182, 263)
        Me.lstCodes.TabIndex = 2
        Me.lstCodes.WhichHelp = uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstShops
        '
        Me.lstShops.AddWhichConfiguration = CType(9999, Utility.EnumProjectForms)
        Me.lstShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShops.BackColor = System.Drawing.Color.Transparent
        Me.lstShops.disableWhenChecked = False
        Me.lstShops.HeadingLabelName = "lblShops"
        Me.lstShops.HeadingText = "Shops"
        Me.lstShops.Location = New System.Drawing.Point(762, 8)
        Me.lstShops.Name = "lstShops"
        Me.lstShops.ShowAddNewButton = False
        Me.lstShops.ShowInverse = True
        Me.lstShops.ShowMagnifierButton = True
        Me.lstShops.ShowNoCheck = False
        Me.lstShops.ShowResetAllButton = True
        Me.lstShops.ShowSelectall = True
        Me.lstShops.Size = New System.Drawing.Size(214, 249)
        Me.lstShops.TabIndex = 6
        Me.lstShops.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'lstCombinitions
        '
        Me.lstCombinitions.AddWhichConfiguration = CType(9999, Utility.EnumProjectForms)
        Me.lstCombinitions.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCombinitions.BackColor = System.Drawing.Color.Transparent
        Me.lstCombinitions.disableWhenChecked = False
        Me.lstCombinitions.HeadingLabelName = "lblCombinations"
        Me.lstCombinitions.HeadingText = "Combinations"
        Me.lstCombinitions.Location = New System.Drawing.Point(563, 8)
        Me.lstCombinitions.Name = "lstCombinitions"
        Me.lstCombinitions.ShowAddNewButton = False
        Me.lstCombinitions.ShowInverse = True
        Me.lstCombinitions.ShowMagnifierButton = False
        Me.lstCombinitions.ShowNoCheck = False
        Me.lstCombinitions.ShowResetAllButton = False
        Me.lstCombinitions.ShowSelectall = True
        Me.lstCombinitions.Size = New System.Drawing.Size(193, 259)
        Me.lstCombinitions.TabIndex = 5
        Me.lstCombinitions.WhichHelp = uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpProductCode
        '
        Me.grpProductCode.Controls.Add(Me.UiCtrlProductCode1)
        Me.grpProductCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductCode.Location = New System.Drawing.Point(343, 8)
        Me.grpProductCode.Name = "grpProductCode"
        Me.grpProductCode.Size = New System.Drawing.Size(214, 39)
        Me.grpProductCode.TabIndex = 3
        Me.grpProductCode.TabStop = False
        Me.grpProductCode.Text = "Select Product"
        '
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.ApplyLineItemFilter = False
        Me.UiCtrlProductCode1.ClearAfterSelection = True
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = CType(0, Long)
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0.0R
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = ""
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = True
        Me.UiCtrlProductCode1.LineItemID = CType(0, Long)
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(7, 13)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0.0R
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = CType(0, Long)
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.ProductID = CType(0, Long)
        Me.UiCtrlProductCode1.ProductItemID = CType(0, Long)
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(201, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = CType(0, Long)
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.Stock = 0.0R
        Me.UiCtrlProductCode1.TabIndex = 0
        Me.UiCtrlProductCode1.Tag = ""
        Me.UiCtrlProductCode1.VAT = 0.0R
        '
        'lstSizes
        '
        Me.lstSizes.AddWhichConfiguration = CType(9999, Utility.EnumProjectForms)
        Me.lstSizes.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSizes.BackColor = System.Drawing.Color.Transparent
        Me.lstSizes.disableWhenChecked = False
        Me.lstSizes.HeadingLabelName = "lblSizes"
        Me.lstSizes.HeadingText = "Sizes"
        Me.lstSizes.Location = New System.Drawing.Point(343, 53)
        Me.lstSizes.Name = "lstSizes"
        Me.lstSizes.ShowAddNewButton = False
        Me.lstSizes.ShowInverse = True
        Me.lstSizes.ShowMagnifierButton = False
        Me.lstSizes.ShowNoCheck = False
        Me.lstSizes.ShowResetAllButton = False
        Me.lstSizes.ShowSelectall = True
        Me.lstSizes.Size = New System.Drawing.Size(205, 177)
        Me.lstSizes.TabIndex = 4
        Me.lstSizes.WhichHelp = uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'TabResults
        '
        Me.TabResults.Controls.Add(Me.TabPgProductWise)
        Me.TabResults.Controls.Add(Me.TabPgShopwise)
        Me.TabResults.Location = New System.Drawing.Point(6, 312)
        Me.TabResults.Name = "TabResults"
        Me.TabResults.SelectedIndex = 0
        Me.TabResults.Size = New System.Drawing.Size(985, 201)
        Me.TabResults.TabIndex = 2
        '
        'TabPgProductWise
        '
        Me.TabPgProductWise.Controls.Add(Me.grdProductWise)
        Me.TabPgProductWise.Location = New System.Drawing.Point(4, 22)
        Me.TabPgProductWise.Name = "TabPgProductWise"
        Me.TabPgProductWise.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgProductWise.Size = New System.Drawing.Size(977, 175)
        Me.TabPgProductWise.TabIndex = 0
        Me.TabPgProductWise.Text = "Product Wise"
        Me.TabPgProductWise.UseVisualStyleBackColor = True
        '
        'grdProductWise
        '
        Me.grdProductWise.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdProductWise.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdProductWise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdProductWise.GroupByBoxVisible = False
        Me.grdProductWise.Location = New System.Drawing.Point(4, 5)
        Me.grdProductWise.Name = "grdProductWise"
        Me.grdProductWise.Size = New System.Drawing.Size(967, 165)
        Me.grdProductWise.TabIndex = 0
        '
        'TabPgShopwise
        '
        Me.TabPgShopwise.Controls.Add(Me.grdShopWise)
        Me.TabPgShopwise.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopwise.Name = "TabPgShopwise"
        Me.TabPgShopwise.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgShopwise.Size = New System.Drawing.Size(977, 168)
        Me.TabPgShopwise.TabIndex = 1
        Me.TabPgShopwise.Text = "Shop Wise"
        Me.TabPgShopwise.UseVisualStyleBackColor = True
        '
        'grdShopWise
        '
        Me.grdShopWise.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdShopWise.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdShopWise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdShopWise.GroupByBoxVisible = False
        Me.grdShopWise.Location = New System.Drawing.Point(5, 6)
        Me.grdShopWise.Name = "grdShopWise"
        Me.grdShopWise.Size = New System.Drawing.Size(968, 156)
        Me.grdShopWise.TabIndex = 6
        '
        'frmBlockProducts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabBlockProducts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBlockProducts"
        Me.ShowInTaskbar = False
        Me.Text = "Block Products"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabBlockProducts.ResumeLayout(False)
        Me.TabPgBlockProducts.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpProductCode.ResumeLayout(False)
        Me.TabResults.ResumeLayout(False)
        Me.TabPgProductWise.ResumeLayout(False)
        CType(Me.grdProductWise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgShopwise.ResumeLayout(False)
        CType(Me.grdShopWise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabBlockProducts As System.Windows.Forms.TabControl
    Friend WithEvents TabPgBlockProducts As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lstCodes As Zenbevel.uiListControl
    Friend WithEvents grpProductCode As System.Windows.Forms.GroupBox
    Friend WithEvents lstLineItems As System.Windows.Forms.ListBox
    Friend WithEvents lstCombinitions As Zenbevel.uiListControl
    Friend WithEvents lstSizes As Zenbevel.uiListControl
    Friend WithEvents lstShops As Zenbevel.uiListControl
    Friend WithEvents chkBlock As System.Windows.Forms.CheckBox
    Friend WithEvents TabResults As System.Windows.Forms.TabControl
    Friend WithEvents TabPgProductWise As System.Windows.Forms.TabPage
    Friend WithEvents TabPgShopwise As System.Windows.Forms.TabPage
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents grdShopWise As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiCtrlProductCode1 As Zenbevel.uiCtrlProductCode
    Friend WithEvents grdProductWise As Janus.Windows.GridEX.GridEX
End Class
