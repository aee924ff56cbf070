<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSTRBeforeGeneration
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSTRBeforeGeneration))
        Me.TabCustomerPayment = New System.Windows.Forms.TabControl
        Me.TabPgCustomerPayment = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnGenerate = New System.Windows.Forms.Button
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
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblItemName = New System.Windows.Forms.Label
        Me.txtComb = New System.Windows.Forms.TextBox
        Me.lblComb = New System.Windows.Forms.Label
        Me.txtSize = New System.Windows.Forms.TextBox
        Me.lblSize = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdDelivery = New Janus.Windows.GridEX.GridEX
        Me.btnUpdateInv = New System.Windows.Forms.Button
        Me.btnDeleteEmpRows = New System.Windows.Forms.Button
        Me.chkIgnore = New System.Windows.Forms.CheckBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtMasterSTRRef = New System.Windows.Forms.TextBox
        Me.txtSourceShop = New System.Windows.Forms.TextBox
        Me.dtpSTR = New System.Windows.Forms.DateTimePicker
        Me.lblPaymentAmt = New System.Windows.Forms.Label
        Me.lblPayment = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.TabCustomerPayment.SuspendLayout()
        Me.TabPgCustomerPayment.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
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
        Me.TabCustomerPayment.Size = New System.Drawing.Size(1028, 606)
        Me.TabCustomerPayment.TabIndex = 2
        '
        'TabPgCustomerPayment
        '
        Me.TabPgCustomerPayment.Controls.Add(Me.Panel1)
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox3)
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox2)
        Me.TabPgCustomerPayment.Controls.Add(Me.GroupBox1)
        Me.TabPgCustomerPayment.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerPayment.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerPayment.Name = "TabPgCustomerPayment"
        Me.TabPgCustomerPayment.Size = New System.Drawing.Size(1020, 580)
        Me.TabPgCustomerPayment.TabIndex = 0
        Me.TabPgCustomerPayment.Text = "STR View Before Generation"
        Me.TabPgCustomerPayment.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.btnGenerate)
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
        Me.Panel1.Location = New System.Drawing.Point(0, 523)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(649, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnGenerate
        '
        Me.btnGenerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerate.Location = New System.Drawing.Point(785, 9)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(110, 23)
        Me.btnGenerate.TabIndex = 8
        Me.btnGenerate.Text = "Generate STR"
        Me.btnGenerate.UseVisualStyleBackColor = True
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblItemName)
        Me.GroupBox3.Controls.Add(Me.txtComb)
        Me.GroupBox3.Controls.Add(Me.lblComb)
        Me.GroupBox3.Controls.Add(Me.txtSize)
        Me.GroupBox3.Controls.Add(Me.lblSize)
        Me.GroupBox3.Controls.Add(Me.txtCode)
        Me.GroupBox3.Controls.Add(Me.lblProductCode)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(475, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(536, 82)
        Me.GroupBox3.TabIndex = 244
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Selected Product Information"
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(9, 58)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(112, 15)
        Me.lblItemName.TabIndex = 36
        Me.lblItemName.Text = "Item Name Display"
        '
        'txtComb
        '
        Me.txtComb.Enabled = False
        Me.txtComb.Location = New System.Drawing.Point(306, 36)
        Me.txtComb.Name = "txtComb"
        Me.txtComb.Size = New System.Drawing.Size(185, 20)
        Me.txtComb.TabIndex = 35
        Me.txtComb.TabStop = False
        '
        'lblComb
        '
        Me.lblComb.Location = New System.Drawing.Point(303, 18)
        Me.lblComb.Name = "lblComb"
        Me.lblComb.Size = New System.Drawing.Size(37, 17)
        Me.lblComb.TabIndex = 34
        Me.lblComb.Text = "Comb"
        '
        'txtSize
        '
        Me.txtSize.Enabled = False
        Me.txtSize.Location = New System.Drawing.Point(217, 36)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(83, 20)
        Me.txtSize.TabIndex = 33
        Me.txtSize.TabStop = False
        '
        'lblSize
        '
        Me.lblSize.Location = New System.Drawing.Point(214, 18)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(37, 17)
        Me.lblSize.TabIndex = 32
        Me.lblSize.Text = "Size"
        '
        'txtCode
        '
        Me.txtCode.Enabled = False
        Me.txtCode.Location = New System.Drawing.Point(6, 36)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(205, 20)
        Me.txtCode.TabIndex = 30
        Me.txtCode.TabStop = False
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(261, 59)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(112, 15)
        Me.lblProductCode.TabIndex = 4
        Me.lblProductCode.Text = "Product Code Display"
        Me.lblProductCode.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Code"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdDelivery)
        Me.GroupBox2.Controls.Add(Me.btnUpdateInv)
        Me.GroupBox2.Controls.Add(Me.btnDeleteEmpRows)
        Me.GroupBox2.Controls.Add(Me.chkIgnore)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 91)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1002, 429)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'grdDelivery
        '
        Me.grdDelivery.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdDelivery.DesignTimeLayout = GridEXLayout1
        Me.grdDelivery.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDelivery.EmptyRows = True
        Me.grdDelivery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdDelivery.GroupByBoxVisible = False
        Me.grdDelivery.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDelivery.Location = New System.Drawing.Point(4, 259)
        Me.grdDelivery.Name = "grdDelivery"
        Me.grdDelivery.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDelivery.Size = New System.Drawing.Size(986, 165)
        Me.grdDelivery.TabIndex = 7
        Me.grdDelivery.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdDelivery.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnUpdateInv
        '
        Me.btnUpdateInv.Location = New System.Drawing.Point(730, 7)
        Me.btnUpdateInv.Name = "btnUpdateInv"
        Me.btnUpdateInv.Size = New System.Drawing.Size(156, 23)
        Me.btnUpdateInv.TabIndex = 4
        Me.btnUpdateInv.Text = "Update Negative Inventory"
        Me.btnUpdateInv.UseVisualStyleBackColor = True
        Me.btnUpdateInv.Visible = False
        '
        'btnDeleteEmpRows
        '
        Me.btnDeleteEmpRows.Location = New System.Drawing.Point(614, 7)
        Me.btnDeleteEmpRows.Name = "btnDeleteEmpRows"
        Me.btnDeleteEmpRows.Size = New System.Drawing.Size(110, 23)
        Me.btnDeleteEmpRows.TabIndex = 3
        Me.btnDeleteEmpRows.Text = "Delete Empty Rows"
        Me.btnDeleteEmpRows.UseVisualStyleBackColor = True
        '
        'chkIgnore
        '
        Me.chkIgnore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnore.ForeColor = System.Drawing.Color.Black
        Me.chkIgnore.Location = New System.Drawing.Point(12, 6)
        Me.chkIgnore.Name = "chkIgnore"
        Me.chkIgnore.Size = New System.Drawing.Size(223, 24)
        Me.chkIgnore.TabIndex = 2
        Me.chkIgnore.Text = "Ignore for -ve Source Qty"
        Me.chkIgnore.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 67)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 186)
        Me.grdAllRecords.TabIndex = 6
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 36)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 5
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMasterSTRRef)
        Me.GroupBox1.Controls.Add(Me.txtSourceShop)
        Me.GroupBox1.Controls.Add(Me.dtpSTR)
        Me.GroupBox1.Controls.Add(Me.lblPaymentAmt)
        Me.GroupBox1.Controls.Add(Me.lblPayment)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(468, 83)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtMasterSTRRef
        '
        Me.txtMasterSTRRef.Location = New System.Drawing.Point(154, 59)
        Me.txtMasterSTRRef.MaxLength = 50
        Me.txtMasterSTRRef.Name = "txtMasterSTRRef"
        Me.txtMasterSTRRef.Size = New System.Drawing.Size(255, 20)
        Me.txtMasterSTRRef.TabIndex = 1
        '
        'txtSourceShop
        '
        Me.txtSourceShop.Enabled = False
        Me.txtSourceShop.Location = New System.Drawing.Point(154, 36)
        Me.txtSourceShop.Name = "txtSourceShop"
        Me.txtSourceShop.Size = New System.Drawing.Size(255, 20)
        Me.txtSourceShop.TabIndex = 30
        '
        'dtpSTR
        '
        Me.dtpSTR.CustomFormat = "dd/MMM/yyyy"
        Me.dtpSTR.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSTR.Location = New System.Drawing.Point(154, 13)
        Me.dtpSTR.Name = "dtpSTR"
        Me.dtpSTR.Size = New System.Drawing.Size(149, 20)
        Me.dtpSTR.TabIndex = 0
        '
        'lblPaymentAmt
        '
        Me.lblPaymentAmt.Location = New System.Drawing.Point(9, 62)
        Me.lblPaymentAmt.Name = "lblPaymentAmt"
        Me.lblPaymentAmt.Size = New System.Drawing.Size(112, 15)
        Me.lblPaymentAmt.TabIndex = 4
        Me.lblPaymentAmt.Text = "Master STR Ref No."
        '
        'lblPayment
        '
        Me.lblPayment.Location = New System.Drawing.Point(9, 36)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(126, 18)
        Me.lblPayment.TabIndex = 2
        Me.lblPayment.Text = "Source Shop"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(9, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(77, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Dated"
        '
        'frmSTRBeforeGeneration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 668)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabCustomerPayment)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSTRBeforeGeneration"
        Me.Text = "STR View Before Generation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCustomerPayment.ResumeLayout(False)
        Me.TabPgCustomerPayment.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCustomerPayment As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCustomerPayment As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteEmpRows As System.Windows.Forms.Button
    Friend WithEvents chkIgnore As System.Windows.Forms.CheckBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPaymentAmt As System.Windows.Forms.Label
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents dtpSTR As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMasterSTRRef As System.Windows.Forms.TextBox
    Friend WithEvents txtSourceShop As System.Windows.Forms.TextBox
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents txtComb As System.Windows.Forms.TextBox
    Friend WithEvents lblComb As System.Windows.Forms.Label
    Friend WithEvents lblItemName As System.Windows.Forms.Label
    Friend WithEvents btnUpdateInv As System.Windows.Forms.Button
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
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
    Friend WithEvents grdDelivery As Janus.Windows.GridEX.GridEX
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
