<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeProductNo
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
        Me.TabChangeProductNo = New System.Windows.Forms.TabControl()
        Me.TabPgChangeProductNo = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtNewProductTo = New System.Windows.Forms.MaskedTextBox()
        Me.txtNewProductFrom = New System.Windows.Forms.MaskedTextBox()
        Me.txtOldProductFrom = New Zenbevel.uiCtrlProductCode()
        Me.txtOldProductTo = New Zenbevel.uiCtrlProductCode()
        Me.lblOldProductTo = New System.Windows.Forms.Label()
        Me.lblNewProductTo = New System.Windows.Forms.Label()
        Me.lblOldProductFrom = New System.Windows.Forms.Label()
        Me.lblNewProductFrom = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optSelectedProducts = New System.Windows.Forms.RadioButton()
        Me.optProductRange = New System.Windows.Forms.RadioButton()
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
        Me.TabChangeProductNo.SuspendLayout()
        Me.TabPgChangeProductNo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabChangeProductNo
        '
        Me.TabChangeProductNo.Controls.Add(Me.TabPgChangeProductNo)
        Me.TabChangeProductNo.Location = New System.Drawing.Point(0, 0)
        Me.TabChangeProductNo.Margin = New System.Windows.Forms.Padding(0)
        Me.TabChangeProductNo.Name = "TabChangeProductNo"
        Me.TabChangeProductNo.Padding = New System.Drawing.Point(0, 0)
        Me.TabChangeProductNo.SelectedIndex = 0
        Me.TabChangeProductNo.Size = New System.Drawing.Size(1028, 556)
        Me.TabChangeProductNo.TabIndex = 0
        '
        'TabPgChangeProductNo
        '
        Me.TabPgChangeProductNo.Controls.Add(Me.GroupBox1)
        Me.TabPgChangeProductNo.Location = New System.Drawing.Point(4, 22)
        Me.TabPgChangeProductNo.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgChangeProductNo.Name = "TabPgChangeProductNo"
        Me.TabPgChangeProductNo.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgChangeProductNo.TabIndex = 0
        Me.TabPgChangeProductNo.Text = "Change Product No."
        Me.TabPgChangeProductNo.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1005, 519)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtNewProductTo)
        Me.GroupBox3.Controls.Add(Me.txtNewProductFrom)
        Me.GroupBox3.Controls.Add(Me.txtOldProductFrom)
        Me.GroupBox3.Controls.Add(Me.txtOldProductTo)
        Me.GroupBox3.Controls.Add(Me.lblOldProductTo)
        Me.GroupBox3.Controls.Add(Me.lblNewProductTo)
        Me.GroupBox3.Controls.Add(Me.lblOldProductFrom)
        Me.GroupBox3.Controls.Add(Me.lblNewProductFrom)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(620, 97)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'txtNewProductTo
        '
        Me.txtNewProductTo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewProductTo.Location = New System.Drawing.Point(380, 53)
        Me.txtNewProductTo.Name = "txtNewProductTo"
        Me.txtNewProductTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNewProductTo.ReadOnly = True
        Me.txtNewProductTo.Size = New System.Drawing.Size(191, 20)
        Me.txtNewProductTo.TabIndex = 7
        '
        'txtNewProductFrom
        '
        Me.txtNewProductFrom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewProductFrom.Location = New System.Drawing.Point(98, 53)
        Me.txtNewProductFrom.Name = "txtNewProductFrom"
        Me.txtNewProductFrom.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNewProductFrom.Size = New System.Drawing.Size(192, 20)
        Me.txtNewProductFrom.TabIndex = 5
        '
        'txtOldProductFrom
        '
        Me.txtOldProductFrom.AllowHold = False
        Me.txtOldProductFrom.AllowiWeightBarCodeScanning = False
        Me.txtOldProductFrom.ApplyLineItemFilter = False
        Me.txtOldProductFrom.ClearAfterSelection = False
        Me.txtOldProductFrom.CombinitionCode = ""
        Me.txtOldProductFrom.CombinitionID = 0
        Me.txtOldProductFrom.CombinitionName = ""
        Me.txtOldProductFrom.CostPrice = 0R
        Me.txtOldProductFrom.CustomerBarCodeEnabled = False
        Me.txtOldProductFrom.EditMask = ""
        Me.txtOldProductFrom.FilterByLineItemCombo = Nothing
        Me.txtOldProductFrom.IsNewRecord = True
        Me.txtOldProductFrom.KeepFocus = True
        Me.txtOldProductFrom.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtOldProductFrom.LastSelectedLineItem = Nothing
        Me.txtOldProductFrom.LineItemID = 0
        Me.txtOldProductFrom.LineItemName = ""
        Me.txtOldProductFrom.Location = New System.Drawing.Point(98, 28)
        Me.txtOldProductFrom.Name = "txtOldProductFrom"
        Me.txtOldProductFrom.NewMode = False
        Me.txtOldProductFrom.Price = 0R
        Me.txtOldProductFrom.ProductCode = ""
        Me.txtOldProductFrom.ProductCombinitionID = 0
        Me.txtOldProductFrom.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.txtOldProductFrom.ProductID = 0
        Me.txtOldProductFrom.ProductItemID = 0
        Me.txtOldProductFrom.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtOldProductFrom.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtOldProductFrom.SessionQty = 0R
        Me.txtOldProductFrom.Size = New System.Drawing.Size(212, 20)
        Me.txtOldProductFrom.SizeCode = ""
        Me.txtOldProductFrom.SizeID = 0
        Me.txtOldProductFrom.SizeName = ""
        Me.txtOldProductFrom.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.txtOldProductFrom.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtOldProductFrom.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtOldProductFrom.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtOldProductFrom.Stock = 0R
        Me.txtOldProductFrom.TabIndex = 1
        Me.txtOldProductFrom.Tag = ""
        Me.txtOldProductFrom.UsingForSessions = False
        Me.txtOldProductFrom.VAT = 0R
        Me.txtOldProductFrom.VatType = ""
        Me.txtOldProductFrom.VatValue = 0R
        Me.txtOldProductFrom.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'txtOldProductTo
        '
        Me.txtOldProductTo.AllowHold = False
        Me.txtOldProductTo.AllowiWeightBarCodeScanning = False
        Me.txtOldProductTo.ApplyLineItemFilter = False
        Me.txtOldProductTo.ClearAfterSelection = False
        Me.txtOldProductTo.CombinitionCode = ""
        Me.txtOldProductTo.CombinitionID = 0
        Me.txtOldProductTo.CombinitionName = ""
        Me.txtOldProductTo.CostPrice = 0R
        Me.txtOldProductTo.CustomerBarCodeEnabled = False
        Me.txtOldProductTo.EditMask = ""
        Me.txtOldProductTo.FilterByLineItemCombo = Nothing
        Me.txtOldProductTo.IsNewRecord = False
        Me.txtOldProductTo.KeepFocus = True
        Me.txtOldProductTo.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtOldProductTo.LastSelectedLineItem = Nothing
        Me.txtOldProductTo.LineItemID = 0
        Me.txtOldProductTo.LineItemName = ""
        Me.txtOldProductTo.Location = New System.Drawing.Point(380, 27)
        Me.txtOldProductTo.Name = "txtOldProductTo"
        Me.txtOldProductTo.NewMode = False
        Me.txtOldProductTo.Price = 0R
        Me.txtOldProductTo.ProductCode = ""
        Me.txtOldProductTo.ProductCombinitionID = 0
        Me.txtOldProductTo.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.txtOldProductTo.ProductID = 0
        Me.txtOldProductTo.ProductItemID = 0
        Me.txtOldProductTo.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtOldProductTo.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtOldProductTo.SessionQty = 0R
        Me.txtOldProductTo.Size = New System.Drawing.Size(212, 20)
        Me.txtOldProductTo.SizeCode = ""
        Me.txtOldProductTo.SizeID = 0
        Me.txtOldProductTo.SizeName = ""
        Me.txtOldProductTo.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.txtOldProductTo.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtOldProductTo.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtOldProductTo.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtOldProductTo.Stock = 0R
        Me.txtOldProductTo.TabIndex = 3
        Me.txtOldProductTo.Tag = ""
        Me.txtOldProductTo.UsingForSessions = False
        Me.txtOldProductTo.VAT = 0R
        Me.txtOldProductTo.VatType = ""
        Me.txtOldProductTo.VatValue = 0R
        Me.txtOldProductTo.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lblOldProductTo
        '
        Me.lblOldProductTo.Location = New System.Drawing.Point(327, 28)
        Me.lblOldProductTo.Name = "lblOldProductTo"
        Me.lblOldProductTo.Size = New System.Drawing.Size(49, 20)
        Me.lblOldProductTo.TabIndex = 2
        Me.lblOldProductTo.Text = "To"
        Me.lblOldProductTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNewProductTo
        '
        Me.lblNewProductTo.Location = New System.Drawing.Point(328, 54)
        Me.lblNewProductTo.Name = "lblNewProductTo"
        Me.lblNewProductTo.Size = New System.Drawing.Size(49, 20)
        Me.lblNewProductTo.TabIndex = 6
        Me.lblNewProductTo.Text = "To"
        Me.lblNewProductTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOldProductFrom
        '
        Me.lblOldProductFrom.Location = New System.Drawing.Point(6, 27)
        Me.lblOldProductFrom.Name = "lblOldProductFrom"
        Me.lblOldProductFrom.Size = New System.Drawing.Size(86, 20)
        Me.lblOldProductFrom.TabIndex = 0
        Me.lblOldProductFrom.Text = "Old Product #"
        Me.lblOldProductFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNewProductFrom
        '
        Me.lblNewProductFrom.Location = New System.Drawing.Point(9, 53)
        Me.lblNewProductFrom.Name = "lblNewProductFrom"
        Me.lblNewProductFrom.Size = New System.Drawing.Size(84, 20)
        Me.lblNewProductFrom.TabIndex = 4
        Me.lblNewProductFrom.Text = "New Product #"
        Me.lblNewProductFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optSelectedProducts)
        Me.GroupBox2.Controls.Add(Me.optProductRange)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 26)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(620, 72)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'optSelectedProducts
        '
        Me.optSelectedProducts.AutoSize = True
        Me.optSelectedProducts.Checked = True
        Me.optSelectedProducts.Location = New System.Drawing.Point(98, 28)
        Me.optSelectedProducts.Name = "optSelectedProducts"
        Me.optSelectedProducts.Size = New System.Drawing.Size(122, 17)
        Me.optSelectedProducts.TabIndex = 0
        Me.optSelectedProducts.TabStop = True
        Me.optSelectedProducts.Text = "By Selected Product"
        Me.optSelectedProducts.UseVisualStyleBackColor = True
        '
        'optProductRange
        '
        Me.optProductRange.AutoSize = True
        Me.optProductRange.Location = New System.Drawing.Point(380, 28)
        Me.optProductRange.Name = "optProductRange"
        Me.optProductRange.Size = New System.Drawing.Size(112, 17)
        Me.optProductRange.TabIndex = 1
        Me.optProductRange.Text = "By Product Range"
        Me.optProductRange.UseVisualStyleBackColor = True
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
        Me.Panel1.TabIndex = 1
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
        'frmChangeProductNo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1030, 746)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabChangeProductNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeProductNo"
        Me.Text = "Change Product No"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabChangeProductNo.ResumeLayout(False)
        Me.TabPgChangeProductNo.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabChangeProductNo As System.Windows.Forms.TabControl
    Friend WithEvents TabPgChangeProductNo As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNewProductFrom As System.Windows.Forms.Label
    Friend WithEvents lblOldProductFrom As System.Windows.Forms.Label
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
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optSelectedProducts As System.Windows.Forms.RadioButton
    Friend WithEvents optProductRange As System.Windows.Forms.RadioButton
    Friend WithEvents lblOldProductTo As System.Windows.Forms.Label
    Friend WithEvents lblNewProductTo As System.Windows.Forms.Label
    Friend WithEvents txtOldProductTo As Zenbevel.uiCtrlProductCode
    Friend WithEvents txtOldProductFrom As Zenbevel.uiCtrlProductCode
    Friend WithEvents txtNewProductTo As MaskedTextBox
    Friend WithEvents txtNewProductFrom As MaskedTextBox
End Class
