<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMasterSTRViewDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMasterSTRViewDetail))
        Me.TabBlockProducts = New System.Windows.Forms.TabControl()
        Me.TabPgBlockProducts = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtComb = New System.Windows.Forms.TextBox()
        Me.lblComb = New System.Windows.Forms.Label()
        Me.txtSize = New System.Windows.Forms.TextBox()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdDelivery = New Janus.Windows.GridEX.GridEX()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeSource = New System.Windows.Forms.CheckBox()
        Me.txtMasterSTRNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMasterSTRRef = New System.Windows.Forms.TextBox()
        Me.txtSourceShop = New System.Windows.Forms.TextBox()
        Me.dtpSTR = New System.Windows.Forms.DateTimePicker()
        Me.lblPaymentAmt = New System.Windows.Forms.Label()
        Me.lblShop = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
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
        Me.TabBlockProducts.SuspendLayout()
        Me.TabPgBlockProducts.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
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
        Me.TabBlockProducts.Size = New System.Drawing.Size(1028, 550)
        Me.TabBlockProducts.TabIndex = 3
        '
        'TabPgBlockProducts
        '
        Me.TabPgBlockProducts.Controls.Add(Me.GroupBox1)
        Me.TabPgBlockProducts.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBlockProducts.Name = "TabPgBlockProducts"
        Me.TabPgBlockProducts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgBlockProducts.Size = New System.Drawing.Size(1020, 524)
        Me.TabPgBlockProducts.TabIndex = 0
        Me.TabPgBlockProducts.Text = "Master STR Detail (View Only)"
        Me.TabPgBlockProducts.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1014, 521)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Location = New System.Drawing.Point(6, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1005, 510)
        Me.Panel2.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtComb)
        Me.GroupBox4.Controls.Add(Me.lblComb)
        Me.GroupBox4.Controls.Add(Me.txtSize)
        Me.GroupBox4.Controls.Add(Me.lblSize)
        Me.GroupBox4.Controls.Add(Me.txtCode)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(457, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(536, 101)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selected Product Information"
        '
        'txtComb
        '
        Me.txtComb.Enabled = False
        Me.txtComb.Location = New System.Drawing.Point(306, 44)
        Me.txtComb.Name = "txtComb"
        Me.txtComb.Size = New System.Drawing.Size(185, 20)
        Me.txtComb.TabIndex = 35
        '
        'lblComb
        '
        Me.lblComb.Location = New System.Drawing.Point(303, 26)
        Me.lblComb.Name = "lblComb"
        Me.lblComb.Size = New System.Drawing.Size(37, 17)
        Me.lblComb.TabIndex = 34
        Me.lblComb.Text = "Comb"
        '
        'txtSize
        '
        Me.txtSize.Enabled = False
        Me.txtSize.Location = New System.Drawing.Point(217, 44)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(83, 20)
        Me.txtSize.TabIndex = 33
        '
        'lblSize
        '
        Me.lblSize.Location = New System.Drawing.Point(214, 26)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(37, 17)
        Me.lblSize.TabIndex = 32
        Me.lblSize.Text = "Size"
        '
        'txtCode
        '
        Me.txtCode.Enabled = False
        Me.txtCode.Location = New System.Drawing.Point(6, 44)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(205, 20)
        Me.txtCode.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Code"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdDelivery)
        Me.GroupBox2.Controls.Add(Me.btnGenerate)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(5, 115)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1002, 391)
        Me.GroupBox2.TabIndex = 3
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
        Me.grdDelivery.Location = New System.Drawing.Point(4, 257)
        Me.grdDelivery.Name = "grdDelivery"
        Me.grdDelivery.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDelivery.Size = New System.Drawing.Size(986, 132)
        Me.grdDelivery.TabIndex = 36
        Me.grdDelivery.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlSelection
        Me.grdDelivery.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(5, 422)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(110, 23)
        Me.btnGenerate.TabIndex = 35
        Me.btnGenerate.Text = "Generate STR"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 50)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 201)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlSelection
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(3, 19)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkIncludeSource)
        Me.GroupBox3.Controls.Add(Me.txtMasterSTRNo)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtMasterSTRRef)
        Me.GroupBox3.Controls.Add(Me.txtSourceShop)
        Me.GroupBox3.Controls.Add(Me.dtpSTR)
        Me.GroupBox3.Controls.Add(Me.lblPaymentAmt)
        Me.GroupBox3.Controls.Add(Me.lblShop)
        Me.GroupBox3.Controls.Add(Me.lblName)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(452, 106)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'chkIncludeSource
        '
        Me.chkIncludeSource.Location = New System.Drawing.Point(121, 88)
        Me.chkIncludeSource.Name = "chkIncludeSource"
        Me.chkIncludeSource.Size = New System.Drawing.Size(216, 17)
        Me.chkIncludeSource.TabIndex = 35
        Me.chkIncludeSource.Text = "Include Source Qty"
        Me.chkIncludeSource.UseVisualStyleBackColor = True
        '
        'txtMasterSTRNo
        '
        Me.txtMasterSTRNo.Enabled = False
        Me.txtMasterSTRNo.Location = New System.Drawing.Point(121, 12)
        Me.txtMasterSTRNo.Name = "txtMasterSTRNo"
        Me.txtMasterSTRNo.Size = New System.Drawing.Size(149, 20)
        Me.txtMasterSTRNo.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 15)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Master STR No."
        '
        'txtMasterSTRRef
        '
        Me.txtMasterSTRRef.Location = New System.Drawing.Point(121, 64)
        Me.txtMasterSTRRef.Name = "txtMasterSTRRef"
        Me.txtMasterSTRRef.Size = New System.Drawing.Size(314, 20)
        Me.txtMasterSTRRef.TabIndex = 31
        '
        'txtSourceShop
        '
        Me.txtSourceShop.Enabled = False
        Me.txtSourceShop.Location = New System.Drawing.Point(121, 38)
        Me.txtSourceShop.Name = "txtSourceShop"
        Me.txtSourceShop.Size = New System.Drawing.Size(314, 20)
        Me.txtSourceShop.TabIndex = 30
        '
        'dtpSTR
        '
        Me.dtpSTR.CustomFormat = "dd/MMM/yyyy"
        Me.dtpSTR.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSTR.Location = New System.Drawing.Point(329, 15)
        Me.dtpSTR.Name = "dtpSTR"
        Me.dtpSTR.Size = New System.Drawing.Size(106, 20)
        Me.dtpSTR.TabIndex = 28
        '
        'lblPaymentAmt
        '
        Me.lblPaymentAmt.Location = New System.Drawing.Point(9, 67)
        Me.lblPaymentAmt.Name = "lblPaymentAmt"
        Me.lblPaymentAmt.Size = New System.Drawing.Size(112, 15)
        Me.lblPaymentAmt.TabIndex = 4
        Me.lblPaymentAmt.Text = "Master STR Ref No."
        '
        'lblShop
        '
        Me.lblShop.Location = New System.Drawing.Point(9, 41)
        Me.lblShop.Name = "lblShop"
        Me.lblShop.Size = New System.Drawing.Size(77, 15)
        Me.lblShop.TabIndex = 2
        Me.lblShop.Text = "Source Shop"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(276, 19)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(47, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Date"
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
        'frmMasterSTRViewDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 738)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabBlockProducts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmMasterSTRViewDetail"
        Me.Text = "frmMasterSTRViewDetail"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabBlockProducts.ResumeLayout(False)
        Me.TabPgBlockProducts.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabBlockProducts As System.Windows.Forms.TabControl
    Friend WithEvents TabPgBlockProducts As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdDelivery As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMasterSTRRef As System.Windows.Forms.TextBox
    Friend WithEvents txtSourceShop As System.Windows.Forms.TextBox
    Friend WithEvents dtpSTR As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPaymentAmt As System.Windows.Forms.Label
    Friend WithEvents lblShop As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtComb As System.Windows.Forms.TextBox
    Friend WithEvents lblComb As System.Windows.Forms.Label
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMasterSTRNo As System.Windows.Forms.TextBox
    Friend WithEvents chkIncludeSource As System.Windows.Forms.CheckBox
End Class
