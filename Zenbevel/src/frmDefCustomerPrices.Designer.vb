<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefCustomerPrices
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
        Me.TabShopPrices = New System.Windows.Forms.TabControl
        Me.TabPgShopPrices = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpProductSelection = New System.Windows.Forms.GroupBox
        Me.ctrlProductSelection = New uiCtrlReportCriteria
        Me.btnProductExecute = New System.Windows.Forms.Button
        Me.btnProductCancel = New System.Windows.Forms.Button
        Me.btnGenerate = New System.Windows.Forms.Button
        Me.grpProductinfo = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnLoadSelectedProduct = New System.Windows.Forms.Button
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.txtProductCode = New uiCtrlProductCode
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnGeneratePrice = New System.Windows.Forms.Button
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.cboActions = New System.Windows.Forms.ComboBox
        Me.lblValue = New System.Windows.Forms.Label
        Me.lblAction = New System.Windows.Forms.Label
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New uiCtrlGridBar
        Me.grpProduct = New System.Windows.Forms.GroupBox
        Me.lstCustomers = New uiListControl
        Me.Panel1.SuspendLayout()
        Me.TabShopPrices.SuspendLayout()
        Me.TabPgShopPrices.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpProductSelection.SuspendLayout()
        Me.grpProductinfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProduct.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Panel1.Location = New System.Drawing.Point(5, 557)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1020, 50)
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
        'TabShopPrices
        '
        Me.TabShopPrices.Controls.Add(Me.TabPgShopPrices)
        Me.TabShopPrices.Location = New System.Drawing.Point(1, 1)
        Me.TabShopPrices.Margin = New System.Windows.Forms.Padding(0)
        Me.TabShopPrices.Name = "TabShopPrices"
        Me.TabShopPrices.Padding = New System.Drawing.Point(0, 0)
        Me.TabShopPrices.SelectedIndex = 0
        Me.TabShopPrices.Size = New System.Drawing.Size(1028, 556)
        Me.TabShopPrices.TabIndex = 0
        '
        'TabPgShopPrices
        '
        Me.TabPgShopPrices.Controls.Add(Me.GroupBox1)
        Me.TabPgShopPrices.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopPrices.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgShopPrices.Name = "TabPgShopPrices"
        Me.TabPgShopPrices.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgShopPrices.TabIndex = 0
        Me.TabPgShopPrices.Text = "Customer's Types Based Prices"
        Me.TabPgShopPrices.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpProductSelection)
        Me.GroupBox1.Controls.Add(Me.btnGenerate)
        Me.GroupBox1.Controls.Add(Me.grpProductinfo)
        Me.GroupBox1.Controls.Add(Me.grpProduct)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1010, 521)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpProductSelection
        '
        Me.grpProductSelection.BackColor = System.Drawing.Color.Gray
        Me.grpProductSelection.Controls.Add(Me.ctrlProductSelection)
        Me.grpProductSelection.Controls.Add(Me.btnProductExecute)
        Me.grpProductSelection.Controls.Add(Me.btnProductCancel)
        Me.grpProductSelection.Location = New System.Drawing.Point(222, 126)
        Me.grpProductSelection.Name = "grpProductSelection"
        Me.grpProductSelection.Size = New System.Drawing.Size(772, 373)
        Me.grpProductSelection.TabIndex = 41
        Me.grpProductSelection.TabStop = False
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(9, 42)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(765, 308)
        Me.ctrlProductSelection.TabIndex = 38
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnProductExecute
        '
        Me.btnProductExecute.Location = New System.Drawing.Point(657, 15)
        Me.btnProductExecute.Name = "btnProductExecute"
        Me.btnProductExecute.Size = New System.Drawing.Size(85, 22)
        Me.btnProductExecute.TabIndex = 36
        Me.btnProductExecute.Tag = "HideText"
        Me.btnProductExecute.Text = "Execute"
        Me.btnProductExecute.UseVisualStyleBackColor = True
        '
        'btnProductCancel
        '
        Me.btnProductCancel.Location = New System.Drawing.Point(553, 15)
        Me.btnProductCancel.Name = "btnProductCancel"
        Me.btnProductCancel.Size = New System.Drawing.Size(85, 22)
        Me.btnProductCancel.TabIndex = 37
        Me.btnProductCancel.Tag = "HideText"
        Me.btnProductCancel.Text = "Cancel"
        Me.btnProductCancel.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(247, 232)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(84, 25)
        Me.btnGenerate.TabIndex = 2
        Me.btnGenerate.Tag = "HideText"
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'grpProductinfo
        '
        Me.grpProductinfo.Controls.Add(Me.GroupBox3)
        Me.grpProductinfo.Controls.Add(Me.GroupBox2)
        Me.grpProductinfo.Location = New System.Drawing.Point(336, 11)
        Me.grpProductinfo.Name = "grpProductinfo"
        Me.grpProductinfo.Size = New System.Drawing.Size(671, 504)
        Me.grpProductinfo.TabIndex = 1
        Me.grpProductinfo.TabStop = False
        Me.grpProductinfo.Text = "Product info"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnClear)
        Me.GroupBox3.Controls.Add(Me.btnLoadSelectedProduct)
        Me.GroupBox3.Controls.Add(Me.txtPrice)
        Me.GroupBox3.Controls.Add(Me.txtProductCode)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(657, 40)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Product, Price Entry"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(557, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(90, 23)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Tag = "HideText"
        Me.btnClear.Text = "Clear Grid"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnLoadSelectedProduct
        '
        Me.btnLoadSelectedProduct.Location = New System.Drawing.Point(453, 12)
        Me.btnLoadSelectedProduct.Name = "btnLoadSelectedProduct"
        Me.btnLoadSelectedProduct.Size = New System.Drawing.Size(90, 23)
        Me.btnLoadSelectedProduct.TabIndex = 2
        Me.btnLoadSelectedProduct.Tag = ""
        Me.btnLoadSelectedProduct.Text = "Select Products"
        Me.btnLoadSelectedProduct.UseVisualStyleBackColor = True
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(6, 13)
        Me.txtPrice.MaxLength = 8
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(102, 20)
        Me.txtPrice.TabIndex = 0
        '
        'txtProductCode
        '
        Me.txtProductCode.AllowHold = False
        Me.txtProductCode.ApplyLineItemFilter = False
        Me.txtProductCode.ClearAfterSelection = True
        Me.txtProductCode.CombinitionCode = ""
        Me.txtProductCode.CombinitionID = 0
        Me.txtProductCode.CombinitionName = ""
        Me.txtProductCode.CostPrice = 0
        Me.txtProductCode.CustomerBarCodeEnabled = True
        Me.txtProductCode.EditMask = Nothing
        Me.txtProductCode.FilterByLineItemCombo = Nothing
        Me.txtProductCode.IsNewRecord = False
        Me.txtProductCode.KeepFocus = True
        Me.txtProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProductCode.LastSelectedLineItem = Nothing
        Me.txtProductCode.LineItemID = 0
        Me.txtProductCode.LineItemName = ""
        Me.txtProductCode.Location = New System.Drawing.Point(116, 13)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.NewMode = False
        Me.txtProductCode.Price = 0
        Me.txtProductCode.ProductCode = ""
        Me.txtProductCode.ProductCombinitionID = 0
        Me.txtProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ProductID = 0
        Me.txtProductCode.ProductItemID = 0
        Me.txtProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.SessionQty = 0
        Me.txtProductCode.Size = New System.Drawing.Size(328, 20)
        Me.txtProductCode.SizeCode = ""
        Me.txtProductCode.SizeID = 0
        Me.txtProductCode.SizeName = ""
        Me.txtProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtProductCode.Stock = 0
        Me.txtProductCode.TabIndex = 1
        Me.txtProductCode.Tag = "IsRequired"
        Me.txtProductCode.VAT = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(6, 60)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(659, 439)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnGeneratePrice)
        Me.GroupBox4.Controls.Add(Me.txtValue)
        Me.GroupBox4.Controls.Add(Me.cboActions)
        Me.GroupBox4.Controls.Add(Me.lblValue)
        Me.GroupBox4.Controls.Add(Me.lblAction)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(646, 40)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'btnGeneratePrice
        '
        Me.btnGeneratePrice.Location = New System.Drawing.Point(541, 11)
        Me.btnGeneratePrice.Name = "btnGeneratePrice"
        Me.btnGeneratePrice.Size = New System.Drawing.Size(99, 23)
        Me.btnGeneratePrice.TabIndex = 4
        Me.btnGeneratePrice.Text = "Generate Price"
        Me.btnGeneratePrice.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(412, 12)
        Me.txtValue.MaxLength = 15
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(101, 20)
        Me.txtValue.TabIndex = 3
        Me.txtValue.TabStop = False
        Me.txtValue.Tag = ""
        '
        'cboActions
        '
        Me.cboActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActions.FormattingEnabled = True
        Me.cboActions.Location = New System.Drawing.Point(66, 12)
        Me.cboActions.Name = "cboActions"
        Me.cboActions.Size = New System.Drawing.Size(278, 21)
        Me.cboActions.TabIndex = 1
        Me.cboActions.Tag = ""
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(370, 15)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(43, 15)
        Me.lblValue.TabIndex = 2
        Me.lblValue.Text = "Value"
        '
        'lblAction
        '
        Me.lblAction.Location = New System.Drawing.Point(7, 15)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(55, 15)
        Me.lblAction.TabIndex = 0
        Me.lblAction.Text = "Action"
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(5, 80)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(650, 357)
        Me.grdAllRecords.TabIndex = 2
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(5, 52)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(650, 25)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
        '
        'grpProduct
        '
        Me.grpProduct.Controls.Add(Me.lstCustomers)
        Me.grpProduct.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProduct.Location = New System.Drawing.Point(8, 11)
        Me.grpProduct.Name = "grpProduct"
        Me.grpProduct.Size = New System.Drawing.Size(234, 502)
        Me.grpProduct.TabIndex = 0
        Me.grpProduct.TabStop = False
        '
        'lstCustomers
        '
        Me.lstCustomers.AddWhichConfiguration = CType(9999, Utility.EnumProjectForms)
        Me.lstCustomers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCustomers.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCustomers.BackColor = System.Drawing.Color.Transparent
        Me.lstCustomers.disableWhenChecked = False
        Me.lstCustomers.HeadingLabelName = "lblHeading"
        Me.lstCustomers.HeadingText = "Customers Types"
        Me.lstCustomers.Location = New System.Drawing.Point(7, 11)
        Me.lstCustomers.Name = "lstCustomers"
        Me.lstCustomers.ShopOwnerID = Nothing
        Me.lstCustomers.ShowAddNewButton = False
        Me.lstCustomers.ShowInverse = True
        Me.lstCustomers.ShowMagnifierButton = False
        Me.lstCustomers.ShowNoCheck = False
        Me.lstCustomers.ShowResetAllButton = False
        Me.lstCustomers.ShowSelectall = True
        Me.lstCustomers.Size = New System.Drawing.Size(221, 486)
        Me.lstCustomers.TabIndex = 0
        Me.lstCustomers.WhichHelp = uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'frmDefCustomerPrices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabShopPrices)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefCustomerPrices"
        Me.Text = "Customer's Types Based Product Prices"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabShopPrices.ResumeLayout(False)
        Me.TabPgShopPrices.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpProductSelection.ResumeLayout(False)
        Me.grpProductinfo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProduct.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents TabShopPrices As System.Windows.Forms.TabControl
    Friend WithEvents TabPgShopPrices As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents grpProductinfo As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnLoadSelectedProduct As System.Windows.Forms.Button
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCode As uiCtrlProductCode
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents grpProduct As System.Windows.Forms.GroupBox
    Friend WithEvents lstCustomers As uiListControl
    Friend WithEvents grpProductSelection As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As uiCtrlReportCriteria
    Friend WithEvents btnProductExecute As System.Windows.Forms.Button
    Friend WithEvents btnProductCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGeneratePrice As System.Windows.Forms.Button
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cboActions As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblAction As System.Windows.Forms.Label

End Class
