<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShopAccountingTransaction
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
        Me.TabAccountingTransaction = New System.Windows.Forms.TabControl()
        Me.TabPgAcctTransaction = New System.Windows.Forms.TabPage()
        Me.txtCashDifference = New System.Windows.Forms.TextBox()
        Me.lblCashDifference = New System.Windows.Forms.Label()
        Me.txtPhysicalCash = New System.Windows.Forms.TextBox()
        Me.lblPhysicalCash = New System.Windows.Forms.Label()
        Me.txtSystemCash = New System.Windows.Forms.TextBox()
        Me.lblSystemCash = New System.Windows.Forms.Label()
        Me.txtCreditValue = New System.Windows.Forms.TextBox()
        Me.lblCreditValue = New System.Windows.Forms.Label()
        Me.txtOpeningAmount = New System.Windows.Forms.TextBox()
        Me.lblOpeningAmount = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboPOSCode = New System.Windows.Forms.ComboBox()
        Me.lblPOSCode = New System.Windows.Forms.Label()
        Me.grpBoxMain = New System.Windows.Forms.GroupBox()
        Me.lblQty = New System.Windows.Forms.Label()
        Me.lblDailyQuantity = New System.Windows.Forms.Label()
        Me.dtTransactionDate = New System.Windows.Forms.DateTimePicker()
        Me.lblTransactionDate = New System.Windows.Forms.Label()
        Me.lblChargeToAccount = New System.Windows.Forms.Label()
        Me.cboChargeToAccount = New System.Windows.Forms.ComboBox()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtOpeningBalance = New System.Windows.Forms.TextBox()
        Me.lblOpeningBal = New System.Windows.Forms.Label()
        Me.btnCloseAccount = New System.Windows.Forms.Button()
        Me.lblDisplaySearchFor = New System.Windows.Forms.Label()
        Me.dtSearchDate = New System.Windows.Forms.DateTimePicker()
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
        Me.TabAccountingTransaction.SuspendLayout()
        Me.TabPgAcctTransaction.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabAccountingTransaction
        '
        Me.TabAccountingTransaction.Controls.Add(Me.TabPgAcctTransaction)
        Me.TabAccountingTransaction.Location = New System.Drawing.Point(0, 0)
        Me.TabAccountingTransaction.Margin = New System.Windows.Forms.Padding(0)
        Me.TabAccountingTransaction.Name = "TabAccountingTransaction"
        Me.TabAccountingTransaction.Padding = New System.Drawing.Point(0, 0)
        Me.TabAccountingTransaction.SelectedIndex = 0
        Me.TabAccountingTransaction.Size = New System.Drawing.Size(1028, 555)
        Me.TabAccountingTransaction.TabIndex = 6
        '
        'TabPgAcctTransaction
        '
        Me.TabPgAcctTransaction.Controls.Add(Me.txtCashDifference)
        Me.TabPgAcctTransaction.Controls.Add(Me.lblCashDifference)
        Me.TabPgAcctTransaction.Controls.Add(Me.txtPhysicalCash)
        Me.TabPgAcctTransaction.Controls.Add(Me.lblPhysicalCash)
        Me.TabPgAcctTransaction.Controls.Add(Me.txtSystemCash)
        Me.TabPgAcctTransaction.Controls.Add(Me.lblSystemCash)
        Me.TabPgAcctTransaction.Controls.Add(Me.txtCreditValue)
        Me.TabPgAcctTransaction.Controls.Add(Me.lblCreditValue)
        Me.TabPgAcctTransaction.Controls.Add(Me.txtOpeningAmount)
        Me.TabPgAcctTransaction.Controls.Add(Me.lblOpeningAmount)
        Me.TabPgAcctTransaction.Controls.Add(Me.GroupBox2)
        Me.TabPgAcctTransaction.Controls.Add(Me.GroupBox1)
        Me.TabPgAcctTransaction.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAcctTransaction.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgAcctTransaction.Name = "TabPgAcctTransaction"
        Me.TabPgAcctTransaction.Size = New System.Drawing.Size(1020, 529)
        Me.TabPgAcctTransaction.TabIndex = 0
        Me.TabPgAcctTransaction.Text = "Shop Accounting Transaction"
        Me.TabPgAcctTransaction.UseVisualStyleBackColor = True
        '
        'txtCashDifference
        '
        Me.txtCashDifference.Location = New System.Drawing.Point(508, 500)
        Me.txtCashDifference.MaxLength = 5
        Me.txtCashDifference.Name = "txtCashDifference"
        Me.txtCashDifference.Size = New System.Drawing.Size(116, 20)
        Me.txtCashDifference.TabIndex = 12
        Me.txtCashDifference.Tag = "ReadOnly"
        Me.txtCashDifference.Visible = False
        '
        'lblCashDifference
        '
        Me.lblCashDifference.Location = New System.Drawing.Point(508, 483)
        Me.lblCashDifference.Name = "lblCashDifference"
        Me.lblCashDifference.Size = New System.Drawing.Size(116, 15)
        Me.lblCashDifference.TabIndex = 19
        Me.lblCashDifference.Text = "Cash Difference"
        Me.lblCashDifference.Visible = False
        '
        'txtPhysicalCash
        '
        Me.txtPhysicalCash.Location = New System.Drawing.Point(384, 500)
        Me.txtPhysicalCash.MaxLength = 5
        Me.txtPhysicalCash.Name = "txtPhysicalCash"
        Me.txtPhysicalCash.Size = New System.Drawing.Size(116, 20)
        Me.txtPhysicalCash.TabIndex = 11
        Me.txtPhysicalCash.Tag = "ReadOnly"
        Me.txtPhysicalCash.Visible = False
        '
        'lblPhysicalCash
        '
        Me.lblPhysicalCash.Location = New System.Drawing.Point(384, 483)
        Me.lblPhysicalCash.Name = "lblPhysicalCash"
        Me.lblPhysicalCash.Size = New System.Drawing.Size(116, 15)
        Me.lblPhysicalCash.TabIndex = 17
        Me.lblPhysicalCash.Text = "Physical Cash"
        Me.lblPhysicalCash.Visible = False
        '
        'txtSystemCash
        '
        Me.txtSystemCash.Location = New System.Drawing.Point(260, 500)
        Me.txtSystemCash.MaxLength = 5
        Me.txtSystemCash.Name = "txtSystemCash"
        Me.txtSystemCash.Size = New System.Drawing.Size(116, 20)
        Me.txtSystemCash.TabIndex = 10
        Me.txtSystemCash.Tag = "ReadOnly"
        Me.txtSystemCash.Visible = False
        '
        'lblSystemCash
        '
        Me.lblSystemCash.Location = New System.Drawing.Point(260, 483)
        Me.lblSystemCash.Name = "lblSystemCash"
        Me.lblSystemCash.Size = New System.Drawing.Size(116, 15)
        Me.lblSystemCash.TabIndex = 15
        Me.lblSystemCash.Text = "System Cash"
        Me.lblSystemCash.Visible = False
        '
        'txtCreditValue
        '
        Me.txtCreditValue.Location = New System.Drawing.Point(136, 500)
        Me.txtCreditValue.MaxLength = 5
        Me.txtCreditValue.Name = "txtCreditValue"
        Me.txtCreditValue.Size = New System.Drawing.Size(116, 20)
        Me.txtCreditValue.TabIndex = 9
        Me.txtCreditValue.Tag = "ReadOnly"
        Me.txtCreditValue.Visible = False
        '
        'lblCreditValue
        '
        Me.lblCreditValue.Location = New System.Drawing.Point(136, 483)
        Me.lblCreditValue.Name = "lblCreditValue"
        Me.lblCreditValue.Size = New System.Drawing.Size(116, 15)
        Me.lblCreditValue.TabIndex = 13
        Me.lblCreditValue.Text = "Credit Value"
        Me.lblCreditValue.Visible = False
        '
        'txtOpeningAmount
        '
        Me.txtOpeningAmount.Location = New System.Drawing.Point(12, 500)
        Me.txtOpeningAmount.MaxLength = 5
        Me.txtOpeningAmount.Name = "txtOpeningAmount"
        Me.txtOpeningAmount.Size = New System.Drawing.Size(116, 20)
        Me.txtOpeningAmount.TabIndex = 8
        Me.txtOpeningAmount.Tag = "ReadOnly"
        Me.txtOpeningAmount.Visible = False
        '
        'lblOpeningAmount
        '
        Me.lblOpeningAmount.Location = New System.Drawing.Point(12, 483)
        Me.lblOpeningAmount.Name = "lblOpeningAmount"
        Me.lblOpeningAmount.Size = New System.Drawing.Size(124, 15)
        Me.lblOpeningAmount.TabIndex = 11
        Me.lblOpeningAmount.Text = "Open+Day Transaction"
        Me.lblOpeningAmount.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 124)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 356)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 310)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboPOSCode)
        Me.GroupBox1.Controls.Add(Me.lblPOSCode)
        Me.GroupBox1.Controls.Add(Me.grpBoxMain)
        Me.GroupBox1.Controls.Add(Me.txtOpeningBalance)
        Me.GroupBox1.Controls.Add(Me.lblOpeningBal)
        Me.GroupBox1.Controls.Add(Me.btnCloseAccount)
        Me.GroupBox1.Controls.Add(Me.lblDisplaySearchFor)
        Me.GroupBox1.Controls.Add(Me.dtSearchDate)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 115)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'cboPOSCode
        '
        Me.cboPOSCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPOSCode.FormattingEnabled = True
        Me.cboPOSCode.Location = New System.Drawing.Point(387, 14)
        Me.cboPOSCode.Name = "cboPOSCode"
        Me.cboPOSCode.Size = New System.Drawing.Size(118, 21)
        Me.cboPOSCode.TabIndex = 18
        '
        'lblPOSCode
        '
        Me.lblPOSCode.Location = New System.Drawing.Point(323, 16)
        Me.lblPOSCode.Name = "lblPOSCode"
        Me.lblPOSCode.Size = New System.Drawing.Size(100, 19)
        Me.lblPOSCode.TabIndex = 17
        Me.lblPOSCode.Text = "POS Code"
        '
        'grpBoxMain
        '
        Me.grpBoxMain.Controls.Add(Me.lblQty)
        Me.grpBoxMain.Controls.Add(Me.lblDailyQuantity)
        Me.grpBoxMain.Controls.Add(Me.dtTransactionDate)
        Me.grpBoxMain.Controls.Add(Me.lblTransactionDate)
        Me.grpBoxMain.Controls.Add(Me.lblChargeToAccount)
        Me.grpBoxMain.Controls.Add(Me.cboChargeToAccount)
        Me.grpBoxMain.Controls.Add(Me.txtAmount)
        Me.grpBoxMain.Controls.Add(Me.lblAmount)
        Me.grpBoxMain.Controls.Add(Me.lblComments)
        Me.grpBoxMain.Controls.Add(Me.txtComments)
        Me.grpBoxMain.Location = New System.Drawing.Point(9, 41)
        Me.grpBoxMain.Name = "grpBoxMain"
        Me.grpBoxMain.Size = New System.Drawing.Size(931, 63)
        Me.grpBoxMain.TabIndex = 15
        Me.grpBoxMain.TabStop = False
        '
        'lblQty
        '
        Me.lblQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQty.Location = New System.Drawing.Point(680, 36)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(32, 14)
        Me.lblQty.TabIndex = 17
        Me.lblQty.Tag = "0"
        Me.lblQty.Text = "0"
        Me.lblQty.Visible = False
        '
        'lblDailyQuantity
        '
        Me.lblDailyQuantity.Location = New System.Drawing.Point(658, 17)
        Me.lblDailyQuantity.Name = "lblDailyQuantity"
        Me.lblDailyQuantity.Size = New System.Drawing.Size(80, 13)
        Me.lblDailyQuantity.TabIndex = 16
        Me.lblDailyQuantity.Text = "Daily Quantity"
        Me.lblDailyQuantity.Visible = False
        '
        'dtTransactionDate
        '
        Me.dtTransactionDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTransactionDate.Location = New System.Drawing.Point(9, 33)
        Me.dtTransactionDate.Name = "dtTransactionDate"
        Me.dtTransactionDate.Size = New System.Drawing.Size(101, 20)
        Me.dtTransactionDate.TabIndex = 4
        '
        'lblTransactionDate
        '
        Me.lblTransactionDate.Location = New System.Drawing.Point(9, 16)
        Me.lblTransactionDate.Name = "lblTransactionDate"
        Me.lblTransactionDate.Size = New System.Drawing.Size(100, 15)
        Me.lblTransactionDate.TabIndex = 0
        Me.lblTransactionDate.Text = "Date"
        '
        'lblChargeToAccount
        '
        Me.lblChargeToAccount.Location = New System.Drawing.Point(129, 16)
        Me.lblChargeToAccount.Name = "lblChargeToAccount"
        Me.lblChargeToAccount.Size = New System.Drawing.Size(100, 15)
        Me.lblChargeToAccount.TabIndex = 6
        Me.lblChargeToAccount.Text = "Charge To Account"
        '
        'cboChargeToAccount
        '
        Me.cboChargeToAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChargeToAccount.FormattingEnabled = True
        Me.cboChargeToAccount.Location = New System.Drawing.Point(129, 33)
        Me.cboChargeToAccount.Name = "cboChargeToAccount"
        Me.cboChargeToAccount.Size = New System.Drawing.Size(179, 21)
        Me.cboChargeToAccount.TabIndex = 5
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(327, 33)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(103, 20)
        Me.txtAmount.TabIndex = 6
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(327, 16)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(100, 15)
        Me.lblAmount.TabIndex = 7
        Me.lblAmount.Text = "Amount"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(449, 16)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(131, 14)
        Me.lblComments.TabIndex = 9
        Me.lblComments.Text = "Transaction Comments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(449, 33)
        Me.txtComments.MaxLength = 50
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(212, 20)
        Me.txtComments.TabIndex = 7
        Me.txtComments.Tag = ""
        '
        'txtOpeningBalance
        '
        Me.txtOpeningBalance.Location = New System.Drawing.Point(107, 15)
        Me.txtOpeningBalance.MaxLength = 50
        Me.txtOpeningBalance.Name = "txtOpeningBalance"
        Me.txtOpeningBalance.Size = New System.Drawing.Size(212, 20)
        Me.txtOpeningBalance.TabIndex = 1
        Me.txtOpeningBalance.Tag = "ReadOnly"
        Me.txtOpeningBalance.Visible = False
        '
        'lblOpeningBal
        '
        Me.lblOpeningBal.Location = New System.Drawing.Point(10, 16)
        Me.lblOpeningBal.Name = "lblOpeningBal"
        Me.lblOpeningBal.Size = New System.Drawing.Size(100, 19)
        Me.lblOpeningBal.TabIndex = 13
        Me.lblOpeningBal.Text = "Opening Balance"
        Me.lblOpeningBal.Visible = False
        '
        'btnCloseAccount
        '
        Me.btnCloseAccount.Location = New System.Drawing.Point(852, 14)
        Me.btnCloseAccount.Name = "btnCloseAccount"
        Me.btnCloseAccount.Size = New System.Drawing.Size(99, 23)
        Me.btnCloseAccount.TabIndex = 3
        Me.btnCloseAccount.Text = "Close Account"
        Me.btnCloseAccount.UseVisualStyleBackColor = True
        Me.btnCloseAccount.Visible = False
        '
        'lblDisplaySearchFor
        '
        Me.lblDisplaySearchFor.Location = New System.Drawing.Point(638, 18)
        Me.lblDisplaySearchFor.Name = "lblDisplaySearchFor"
        Me.lblDisplaySearchFor.Size = New System.Drawing.Size(100, 15)
        Me.lblDisplaySearchFor.TabIndex = 11
        Me.lblDisplaySearchFor.Text = "Display Search For"
        '
        'dtSearchDate
        '
        Me.dtSearchDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSearchDate.Location = New System.Drawing.Point(744, 15)
        Me.dtSearchDate.Name = "dtSearchDate"
        Me.dtSearchDate.Size = New System.Drawing.Size(101, 20)
        Me.dtSearchDate.TabIndex = 2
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
        'frmShopAccountingTransaction
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 606)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabAccountingTransaction)
        Me.KeyPreview = True
        Me.Name = "frmShopAccountingTransaction"
        Me.Text = "Shop Accounting Transaction"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabAccountingTransaction.ResumeLayout(False)
        Me.TabPgAcctTransaction.ResumeLayout(False)
        Me.TabPgAcctTransaction.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpBoxMain.ResumeLayout(False)
        Me.grpBoxMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabAccountingTransaction As System.Windows.Forms.TabControl
    Friend WithEvents TabPgAcctTransaction As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboChargeToAccount As System.Windows.Forms.ComboBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblChargeToAccount As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblTransactionDate As System.Windows.Forms.Label
    Friend WithEvents txtOpeningBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblOpeningBal As System.Windows.Forms.Label
    Friend WithEvents btnCloseAccount As System.Windows.Forms.Button
    Friend WithEvents lblDisplaySearchFor As System.Windows.Forms.Label
    Friend WithEvents dtSearchDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpBoxMain As System.Windows.Forms.GroupBox
    Friend WithEvents dtTransactionDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents lblDailyQuantity As System.Windows.Forms.Label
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
    Friend WithEvents txtCashDifference As System.Windows.Forms.TextBox
    Friend WithEvents lblCashDifference As System.Windows.Forms.Label
    Friend WithEvents txtPhysicalCash As System.Windows.Forms.TextBox
    Friend WithEvents lblPhysicalCash As System.Windows.Forms.Label
    Friend WithEvents txtSystemCash As System.Windows.Forms.TextBox
    Friend WithEvents lblSystemCash As System.Windows.Forms.Label
    Friend WithEvents txtCreditValue As System.Windows.Forms.TextBox
    Friend WithEvents lblCreditValue As System.Windows.Forms.Label
    Friend WithEvents txtOpeningAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblOpeningAmount As System.Windows.Forms.Label
    Friend WithEvents lblPOSCode As System.Windows.Forms.Label
    Friend WithEvents cboPOSCode As System.Windows.Forms.ComboBox
End Class
