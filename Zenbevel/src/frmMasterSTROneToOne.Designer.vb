<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMasterSTROneToOne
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.uiCtrlProductCode = New Zenbevel.uiCtrlProductCode
        Me.btnStep = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtProductQty = New System.Windows.Forms.TextBox
        Me.chkHoldPrd = New System.Windows.Forms.CheckBox
        Me.chkEnablePrdQty = New System.Windows.Forms.CheckBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnGRNLoader = New System.Windows.Forms.Button
        Me.btnLoadFromFile = New System.Windows.Forms.Button
        Me.chkIncludeSourceQty = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSTRMode = New System.Windows.Forms.ComboBox
        Me.cboIssuedBy = New System.Windows.Forms.ComboBox
        Me.cboToShop = New System.Windows.Forms.ComboBox
        Me.cboFromShop = New System.Windows.Forms.ComboBox
        Me.cboLineItem = New System.Windows.Forms.ComboBox
        Me.lblPaymentAmt = New System.Windows.Forms.Label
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
        Me.dlgSTRFile = New System.Windows.Forms.OpenFileDialog
        Me.TabCustomerPayment.SuspendLayout()
        Me.TabPgCustomerPayment.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCustomerPayment
        '
        Me.TabCustomerPayment.Controls.Add(Me.TabPgCustomerPayment)
        Me.TabCustomerPayment.Location = New System.Drawing.Point(0, 9)
        Me.TabCustomerPayment.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCustomerPayment.Name = "TabCustomerPayment"
        Me.TabCustomerPayment.Padding = New System.Drawing.Point(0, 0)
        Me.TabCustomerPayment.SelectedIndex = 0
        Me.TabCustomerPayment.Size = New System.Drawing.Size(1028, 544)
        Me.TabCustomerPayment.TabIndex = 1
        '
        'TabPgCustomerPayment
        '
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox2)
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox1)
        Me.TabPgCustomerPayment.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerPayment.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerPayment.Name = "TabPgCustomerPayment"
        Me.TabPgCustomerPayment.Size = New System.Drawing.Size(1020, 518)
        Me.TabPgCustomerPayment.TabIndex = 0
        Me.TabPgCustomerPayment.Text = "Single Source - Single Destination"
        Me.TabPgCustomerPayment.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.uiCtrlProductCode)
        Me.GroupBox2.Controls.Add(Me.btnStep)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtProductQty)
        Me.GroupBox2.Controls.Add(Me.chkHoldPrd)
        Me.GroupBox2.Controls.Add(Me.chkEnablePrdQty)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1006, 438)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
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
        Me.uiCtrlProductCode.Location = New System.Drawing.Point(127, 37)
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
        'btnStep
        '
        Me.btnStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStep.Location = New System.Drawing.Point(887, 409)
        Me.btnStep.Name = "btnStep"
        Me.btnStep.Size = New System.Drawing.Size(110, 23)
        Me.btnStep.TabIndex = 4
        Me.btnStep.Text = "Move to Step 2"
        Me.btnStep.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(128, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 15)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Product Code"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 15)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Product Qty"
        '
        'txtProductQty
        '
        Me.txtProductQty.Location = New System.Drawing.Point(21, 37)
        Me.txtProductQty.Name = "txtProductQty"
        Me.txtProductQty.Size = New System.Drawing.Size(100, 20)
        Me.txtProductQty.TabIndex = 2
        '
        'chkHoldPrd
        '
        Me.chkHoldPrd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHoldPrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHoldPrd.ForeColor = System.Drawing.Color.Red
        Me.chkHoldPrd.Location = New System.Drawing.Point(730, 11)
        Me.chkHoldPrd.Name = "chkHoldPrd"
        Me.chkHoldPrd.Size = New System.Drawing.Size(149, 24)
        Me.chkHoldPrd.TabIndex = 1
        Me.chkHoldPrd.Text = "Hold Product Help"
        Me.chkHoldPrd.UseVisualStyleBackColor = True
        '
        'chkEnablePrdQty
        '
        Me.chkEnablePrdQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnablePrdQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnablePrdQty.ForeColor = System.Drawing.Color.Blue
        Me.chkEnablePrdQty.Location = New System.Drawing.Point(566, 11)
        Me.chkEnablePrdQty.Name = "chkEnablePrdQty"
        Me.chkEnablePrdQty.Size = New System.Drawing.Size(149, 24)
        Me.chkEnablePrdQty.TabIndex = 0
        Me.chkEnablePrdQty.Text = "Enable Product Qty"
        Me.chkEnablePrdQty.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 94)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 309)
        Me.grdAllRecords.TabIndex = 10
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 63)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(993, 25)
        Me.UiCtrlGridBar1.TabIndex = 9
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnGRNLoader)
        Me.GroupBox1.Controls.Add(Me.btnLoadFromFile)
        Me.GroupBox1.Controls.Add(Me.chkIncludeSourceQty)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboSTRMode)
        Me.GroupBox1.Controls.Add(Me.cboIssuedBy)
        Me.GroupBox1.Controls.Add(Me.cboToShop)
        Me.GroupBox1.Controls.Add(Me.cboFromShop)
        Me.GroupBox1.Controls.Add(Me.cboLineItem)
        Me.GroupBox1.Controls.Add(Me.lblPaymentAmt)
        Me.GroupBox1.Controls.Add(Me.lblPayment)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnGRNLoader
        '
        Me.btnGRNLoader.Location = New System.Drawing.Point(736, 42)
        Me.btnGRNLoader.Name = "btnGRNLoader"
        Me.btnGRNLoader.Size = New System.Drawing.Size(143, 23)
        Me.btnGRNLoader.TabIndex = 5
        Me.btnGRNLoader.Text = "Load Data From GRN"
        Me.btnGRNLoader.UseVisualStyleBackColor = True
        '
        'btnLoadFromFile
        '
        Me.btnLoadFromFile.Location = New System.Drawing.Point(736, 15)
        Me.btnLoadFromFile.Name = "btnLoadFromFile"
        Me.btnLoadFromFile.Size = New System.Drawing.Size(143, 23)
        Me.btnLoadFromFile.TabIndex = 4
        Me.btnLoadFromFile.Text = "Load Data From File"
        Me.btnLoadFromFile.UseVisualStyleBackColor = True
        '
        'chkIncludeSourceQty
        '
        Me.chkIncludeSourceQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeSourceQty.Location = New System.Drawing.Point(476, 41)
        Me.chkIncludeSourceQty.Name = "chkIncludeSourceQty"
        Me.chkIncludeSourceQty.Size = New System.Drawing.Size(239, 24)
        Me.chkIncludeSourceQty.TabIndex = 3
        Me.chkIncludeSourceQty.Text = "Include Source Order Quantity"
        Me.chkIncludeSourceQty.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(473, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 15)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "STR Mode"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(476, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Issued By"
        '
        'cboSTRMode
        '
        Me.cboSTRMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSTRMode.FormattingEnabled = True
        Me.cboSTRMode.Location = New System.Drawing.Point(566, 39)
        Me.cboSTRMode.Name = "cboSTRMode"
        Me.cboSTRMode.Size = New System.Drawing.Size(149, 21)
        Me.cboSTRMode.TabIndex = 23
        Me.cboSTRMode.Tag = "IsRequired"
        Me.cboSTRMode.Visible = False
        '
        'cboIssuedBy
        '
        Me.cboIssuedBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIssuedBy.FormattingEnabled = True
        Me.cboIssuedBy.Location = New System.Drawing.Point(566, 15)
        Me.cboIssuedBy.Name = "cboIssuedBy"
        Me.cboIssuedBy.Size = New System.Drawing.Size(149, 21)
        Me.cboIssuedBy.TabIndex = 2
        Me.cboIssuedBy.Tag = "IsRequired"
        '
        'cboToShop
        '
        Me.cboToShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToShop.FormattingEnabled = True
        Me.cboToShop.Location = New System.Drawing.Point(88, 44)
        Me.cboToShop.Name = "cboToShop"
        Me.cboToShop.Size = New System.Drawing.Size(149, 21)
        Me.cboToShop.TabIndex = 1
        Me.cboToShop.Tag = "IsRequired"
        '
        'cboFromShop
        '
        Me.cboFromShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFromShop.FormattingEnabled = True
        Me.cboFromShop.Location = New System.Drawing.Point(88, 19)
        Me.cboFromShop.Name = "cboFromShop"
        Me.cboFromShop.Size = New System.Drawing.Size(149, 21)
        Me.cboFromShop.TabIndex = 0
        Me.cboFromShop.Tag = "IsRequired"
        '
        'cboLineItem
        '
        Me.cboLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineItem.FormattingEnabled = True
        Me.cboLineItem.Location = New System.Drawing.Point(292, 12)
        Me.cboLineItem.Name = "cboLineItem"
        Me.cboLineItem.Size = New System.Drawing.Size(149, 21)
        Me.cboLineItem.TabIndex = 0
        Me.cboLineItem.Tag = "IsRequired"
        Me.cboLineItem.Visible = False
        '
        'lblPaymentAmt
        '
        Me.lblPaymentAmt.Location = New System.Drawing.Point(9, 47)
        Me.lblPaymentAmt.Name = "lblPaymentAmt"
        Me.lblPaymentAmt.Size = New System.Drawing.Size(77, 15)
        Me.lblPaymentAmt.TabIndex = 4
        Me.lblPaymentAmt.Text = "To Shop"
        '
        'lblPayment
        '
        Me.lblPayment.Location = New System.Drawing.Point(9, 21)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(77, 15)
        Me.lblPayment.TabIndex = 2
        Me.lblPayment.Text = "From Shop"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(310, 39)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(77, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Line Item"
        Me.lblName.Visible = False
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
        Me.btnExit.TabIndex = 17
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
        Me.btnCancel.TabIndex = 4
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
        Me.btnUpdate.TabIndex = 2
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
        Me.btnSave.TabIndex = 1
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmMasterSTROneToOne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCustomerPayment)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmMasterSTROneToOne"
        Me.Text = "STR Single Source - Single Destination"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCustomerPayment.ResumeLayout(False)
        Me.TabPgCustomerPayment.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCustomerPayment As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCustomerPayment As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPaymentAmt As System.Windows.Forms.Label
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cboSTRMode As System.Windows.Forms.ComboBox
    Friend WithEvents cboIssuedBy As System.Windows.Forms.ComboBox
    Friend WithEvents cboToShop As System.Windows.Forms.ComboBox
    Friend WithEvents cboFromShop As System.Windows.Forms.ComboBox
    Friend WithEvents cboLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents chkIncludeSourceQty As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtProductQty As System.Windows.Forms.TextBox
    Friend WithEvents chkHoldPrd As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnablePrdQty As System.Windows.Forms.CheckBox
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
    Friend WithEvents btnLoadFromFile As System.Windows.Forms.Button
    Friend WithEvents uiCtrlProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents dlgSTRFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnGRNLoader As System.Windows.Forms.Button
End Class
