<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductsShifting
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
        Me.TabCutPieceDiscount = New System.Windows.Forms.TabControl
        Me.TabPgCutPieceDiscount = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ddlTargetLineItem = New System.Windows.Forms.ComboBox
        Me.lstTargetProduct = New Zenbevel.uiListControl
        Me.btnSwitchProducts = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblProduct = New System.Windows.Forms.Label
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode
        Me.lblLineItem = New System.Windows.Forms.Label
        Me.ddlSourceLineItem = New System.Windows.Forms.ComboBox
        Me.lstProducts = New Zenbevel.uiListControl
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.Panel3 = New System.Windows.Forms.Panel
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
        Me.TabCutPieceDiscount.SuspendLayout()
        Me.TabPgCutPieceDiscount.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCutPieceDiscount
        '
        Me.TabCutPieceDiscount.Controls.Add(Me.TabPgCutPieceDiscount)
        Me.TabCutPieceDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCutPieceDiscount.Location = New System.Drawing.Point(3, 3)
        Me.TabCutPieceDiscount.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCutPieceDiscount.Name = "TabCutPieceDiscount"
        Me.TabCutPieceDiscount.Padding = New System.Drawing.Point(0, 0)
        Me.TabCutPieceDiscount.SelectedIndex = 0
        Me.TabCutPieceDiscount.Size = New System.Drawing.Size(1022, 554)
        Me.TabCutPieceDiscount.TabIndex = 0
        '
        'TabPgCutPieceDiscount
        '
        Me.TabPgCutPieceDiscount.Controls.Add(Me.GroupBox1)
        Me.TabPgCutPieceDiscount.Controls.Add(Me.btnSwitchProducts)
        Me.TabPgCutPieceDiscount.Controls.Add(Me.GroupBox2)
        Me.TabPgCutPieceDiscount.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCutPieceDiscount.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCutPieceDiscount.Name = "TabPgCutPieceDiscount"
        Me.TabPgCutPieceDiscount.Size = New System.Drawing.Size(1014, 528)
        Me.TabPgCutPieceDiscount.TabIndex = 0
        Me.TabPgCutPieceDiscount.Text = "Products Shifting"
        Me.TabPgCutPieceDiscount.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(611, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 518)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Target"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.ddlTargetLineItem)
        Me.Panel2.Controls.Add(Me.lstTargetProduct)
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.Location = New System.Drawing.Point(8, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(370, 492)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Line Item"
        '
        'ddlTargetLineItem
        '
        Me.ddlTargetLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTargetLineItem.FormattingEnabled = True
        Me.ddlTargetLineItem.Location = New System.Drawing.Point(85, 13)
        Me.ddlTargetLineItem.Name = "ddlTargetLineItem"
        Me.ddlTargetLineItem.Size = New System.Drawing.Size(239, 21)
        Me.ddlTargetLineItem.TabIndex = 1
        '
        'lstTargetProduct
        '
        Me.lstTargetProduct.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstTargetProduct.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstTargetProduct.BackColor = System.Drawing.Color.Transparent
        Me.lstTargetProduct.disableWhenChecked = False
        Me.lstTargetProduct.HeadingLabelName = Nothing
        Me.lstTargetProduct.HeadingText = "Product No"
        Me.lstTargetProduct.Location = New System.Drawing.Point(7, 46)
        Me.lstTargetProduct.Name = "lstTargetProduct"
        Me.lstTargetProduct.ShopOwnerID = Nothing
        Me.lstTargetProduct.ShowAddNewButton = False
        Me.lstTargetProduct.ShowInverse = True
        Me.lstTargetProduct.ShowMagnifierButton = True
        Me.lstTargetProduct.ShowNoCheck = False
        Me.lstTargetProduct.ShowResetAllButton = True
        Me.lstTargetProduct.ShowSelectall = True
        Me.lstTargetProduct.Size = New System.Drawing.Size(348, 440)
        Me.lstTargetProduct.TabIndex = 2
        Me.lstTargetProduct.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'btnSwitchProducts
        '
        Me.btnSwitchProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSwitchProducts.Location = New System.Drawing.Point(433, 297)
        Me.btnSwitchProducts.Name = "btnSwitchProducts"
        Me.btnSwitchProducts.Size = New System.Drawing.Size(148, 30)
        Me.btnSwitchProducts.TabIndex = 1
        Me.btnSwitchProducts.Tag = "HideText"
        Me.btnSwitchProducts.Text = "Switch Products >>>"
        Me.btnSwitchProducts.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(13, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(382, 517)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Source"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblProduct)
        Me.Panel1.Controls.Add(Me.UiCtrlProductCode1)
        Me.Panel1.Controls.Add(Me.lblLineItem)
        Me.Panel1.Controls.Add(Me.ddlSourceLineItem)
        Me.Panel1.Controls.Add(Me.lstProducts)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(6, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 491)
        Me.Panel1.TabIndex = 0
        '
        'lblProduct
        '
        Me.lblProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.Location = New System.Drawing.Point(7, 47)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(93, 15)
        Me.lblProduct.TabIndex = 4
        Me.lblProduct.Text = "Product Code"
        '
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode1.ApplyLineItemFilter = True
        Me.UiCtrlProductCode1.ClearAfterSelection = True
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = 0
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0R
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = ""
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Me.ddlSourceLineItem
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = False
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(104, 44)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0R
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = 0
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ProductID = 0
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0R
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(196, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.UiCtrlProductCode1.Stock = 0R
        Me.UiCtrlProductCode1.TabIndex = 2
        Me.UiCtrlProductCode1.Tag = ""
        Me.UiCtrlProductCode1.UsingForSessions = False
        Me.UiCtrlProductCode1.VAT = 0R
        Me.UiCtrlProductCode1.VatType = ""
        Me.UiCtrlProductCode1.VatValue = 0R
        Me.UiCtrlProductCode1.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lblLineItem
        '
        Me.lblLineItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineItem.Location = New System.Drawing.Point(7, 18)
        Me.lblLineItem.Name = "lblLineItem"
        Me.lblLineItem.Size = New System.Drawing.Size(93, 15)
        Me.lblLineItem.TabIndex = 0
        Me.lblLineItem.Text = "Line Item"
        '
        'ddlSourceLineItem
        '
        Me.ddlSourceLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSourceLineItem.FormattingEnabled = True
        Me.ddlSourceLineItem.Location = New System.Drawing.Point(104, 15)
        Me.ddlSourceLineItem.Name = "ddlSourceLineItem"
        Me.ddlSourceLineItem.Size = New System.Drawing.Size(196, 21)
        Me.ddlSourceLineItem.TabIndex = 1
        '
        'lstProducts
        '
        Me.lstProducts.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProducts.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProducts.BackColor = System.Drawing.Color.Transparent
        Me.lstProducts.disableWhenChecked = False
        Me.lstProducts.HeadingLabelName = Nothing
        Me.lstProducts.HeadingText = "Product No"
        Me.lstProducts.Location = New System.Drawing.Point(7, 70)
        Me.lstProducts.Name = "lstProducts"
        Me.lstProducts.ShopOwnerID = Nothing
        Me.lstProducts.ShowAddNewButton = False
        Me.lstProducts.ShowInverse = True
        Me.lstProducts.ShowMagnifierButton = True
        Me.lstProducts.ShowNoCheck = False
        Me.lstProducts.ShowResetAllButton = True
        Me.lstProducts.ShowSelectall = True
        Me.lstProducts.Size = New System.Drawing.Size(348, 414)
        Me.lstProducts.TabIndex = 3
        Me.lstProducts.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grdAllRecords
        '
        Me.grdAllRecords.Location = New System.Drawing.Point(0, 0)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.Size = New System.Drawing.Size(400, 376)
        Me.grdAllRecords.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnExit)
        Me.Panel3.Controls.Add(Me.btnFirst)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Controls.Add(Me.btnPrevious)
        Me.Panel3.Controls.Add(Me.btnDelete)
        Me.Panel3.Controls.Add(Me.btnNext)
        Me.Panel3.Controls.Add(Me.btnUpdate)
        Me.Panel3.Controls.Add(Me.btnLast)
        Me.Panel3.Controls.Add(Me.btnSave)
        Me.Panel3.Controls.Add(Me.btnNew)
        Me.Panel3.Location = New System.Drawing.Point(3, 557)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1030, 50)
        Me.Panel3.TabIndex = 13
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 0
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
        'frmProductsShifting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TabCutPieceDiscount)
        Me.KeyPreview = True
        Me.Name = "frmProductsShifting"
        Me.Text = "Moving Products b/w lines items"
        Me.TabCutPieceDiscount.ResumeLayout(False)
        Me.TabPgCutPieceDiscount.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCutPieceDiscount As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCutPieceDiscount As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstTargetProduct As Zenbevel.uiListControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstProducts As Zenbevel.uiListControl
    Friend WithEvents btnSwitchProducts As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlTargetLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents lblLineItem As System.Windows.Forms.Label
    Friend WithEvents ddlSourceLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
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
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents UiCtrlProductCode1 As uiCtrlProductCode
End Class
