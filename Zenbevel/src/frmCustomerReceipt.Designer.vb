<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerReceipt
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.TabReceipt = New System.Windows.Forms.TabControl()
        Me.TabPgReceipt = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.grpReceipt = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.lblCustomerCode = New System.Windows.Forms.Label()
        Me.txtCustomerCode = New Zenbevel.uiCtrlCustomerCode()
        Me.lblCustomerName = New System.Windows.Forms.Label()
        Me.lblLastClosingDate = New System.Windows.Forms.Label()
        Me.txtLastClosingDate = New System.Windows.Forms.TextBox()
        Me.lblOpeningBalance = New System.Windows.Forms.Label()
        Me.txtOpeningBalance = New System.Windows.Forms.TextBox()
        Me.lblCreditSales = New System.Windows.Forms.Label()
        Me.txtCreditSales = New System.Windows.Forms.TextBox()
        Me.lblReceipts = New System.Windows.Forms.Label()
        Me.txtReceipts = New System.Windows.Forms.TextBox()
        Me.lblPayments = New System.Windows.Forms.Label()
        Me.txtPayments = New System.Windows.Forms.TextBox()
        Me.lblReceivable = New System.Windows.Forms.Label()
        Me.txtReceivable = New System.Windows.Forms.TextBox()
        Me.lblCreditLimit = New System.Windows.Forms.Label()
        Me.txtCreditLimit = New System.Windows.Forms.TextBox()
        Me.lblReceiptNo = New System.Windows.Forms.Label()
        Me.lblReceiptDate = New System.Windows.Forms.Label()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.lblPaymentType = New System.Windows.Forms.Label()
        Me.lblCreditCard = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtReceiptNo = New System.Windows.Forms.TextBox()
        Me.dtpReceiptDate = New System.Windows.Forms.DateTimePicker()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.cmbPaymentType = New System.Windows.Forms.ComboBox()
        Me.cmbCreditCard = New System.Windows.Forms.ComboBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.grpCheque = New System.Windows.Forms.GroupBox()
        Me.lblBankName = New System.Windows.Forms.Label()
        Me.txtBankName = New System.Windows.Forms.TextBox()
        Me.lblChequeNo = New System.Windows.Forms.Label()
        Me.txtChequeNo = New System.Windows.Forms.TextBox()
        Me.optReceipt = New System.Windows.Forms.RadioButton()
        Me.optPayment = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.TabReceipt.SuspendLayout()
        Me.TabPgReceipt.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpSummary.SuspendLayout()
        Me.grpReceipt.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpCheque.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Location = New System.Drawing.Point(0, 556)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 0
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 0
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 0
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 0
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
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
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(619, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.Text = " "
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 6
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'TabReceipt
        '
        Me.TabReceipt.Controls.Add(Me.TabPgReceipt)
        Me.TabReceipt.Location = New System.Drawing.Point(0, 0)
        Me.TabReceipt.Margin = New System.Windows.Forms.Padding(0)
        Me.TabReceipt.Name = "TabReceipt"
        Me.TabReceipt.Padding = New System.Drawing.Point(0, 0)
        Me.TabReceipt.SelectedIndex = 0
        Me.TabReceipt.Size = New System.Drawing.Size(1028, 555)
        Me.TabReceipt.TabIndex = 1
        '
        'TabPgReceipt
        '
        Me.TabPgReceipt.Controls.Add(Me.GroupBox1)
        Me.TabPgReceipt.Controls.Add(Me.grpSummary)
        Me.TabPgReceipt.Controls.Add(Me.grpReceipt)
        Me.TabPgReceipt.Controls.Add(Me.GroupBox2)
        Me.TabPgReceipt.Location = New System.Drawing.Point(4, 22)
        Me.TabPgReceipt.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgReceipt.Name = "TabPgReceipt"
        Me.TabPgReceipt.Size = New System.Drawing.Size(1020, 529)
        Me.TabPgReceipt.TabIndex = 0
        Me.TabPgReceipt.Text = "Customer Receipt"
        Me.TabPgReceipt.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCustomerCode)
        Me.GroupBox1.Controls.Add(Me.txtCustomerCode)
        Me.GroupBox1.Controls.Add(Me.lblCustomerName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 45)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.lblLastClosingDate)
        Me.grpSummary.Controls.Add(Me.txtLastClosingDate)
        Me.grpSummary.Controls.Add(Me.lblOpeningBalance)
        Me.grpSummary.Controls.Add(Me.txtOpeningBalance)
        Me.grpSummary.Controls.Add(Me.lblCreditSales)
        Me.grpSummary.Controls.Add(Me.txtCreditSales)
        Me.grpSummary.Controls.Add(Me.lblReceipts)
        Me.grpSummary.Controls.Add(Me.txtReceipts)
        Me.grpSummary.Controls.Add(Me.lblPayments)
        Me.grpSummary.Controls.Add(Me.txtPayments)
        Me.grpSummary.Controls.Add(Me.lblReceivable)
        Me.grpSummary.Controls.Add(Me.txtReceivable)
        Me.grpSummary.Controls.Add(Me.lblCreditLimit)
        Me.grpSummary.Controls.Add(Me.txtCreditLimit)
        Me.grpSummary.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSummary.Location = New System.Drawing.Point(9, 55)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(300, 200)
        Me.grpSummary.TabIndex = 1
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Account"
        '
        'grpReceipt
        '
        Me.grpReceipt.Controls.Add(Me.lblReceiptNo)
        Me.grpReceipt.Controls.Add(Me.lblReceiptDate)
        Me.grpReceipt.Controls.Add(Me.lblAmount)
        Me.grpReceipt.Controls.Add(Me.lblPaymentType)
        Me.grpReceipt.Controls.Add(Me.lblCreditCard)
        Me.grpReceipt.Controls.Add(Me.lblComments)
        Me.grpReceipt.Controls.Add(Me.txtReceiptNo)
        Me.grpReceipt.Controls.Add(Me.dtpReceiptDate)
        Me.grpReceipt.Controls.Add(Me.txtAmount)
        Me.grpReceipt.Controls.Add(Me.cmbPaymentType)
        Me.grpReceipt.Controls.Add(Me.cmbCreditCard)
        Me.grpReceipt.Controls.Add(Me.txtComments)
        Me.grpReceipt.Controls.Add(Me.grpCheque)
        Me.grpReceipt.Controls.Add(Me.optReceipt)
        Me.grpReceipt.Controls.Add(Me.optPayment)
        Me.grpReceipt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpReceipt.Location = New System.Drawing.Point(315, 55)
        Me.grpReceipt.Name = "grpReceipt"
        Me.grpReceipt.Size = New System.Drawing.Size(690, 235)
        Me.grpReceipt.TabIndex = 2
        Me.grpReceipt.TabStop = False
        Me.grpReceipt.Text = "Receipt"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 295)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 230)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 184)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 3
        Me.UiCtrlGridBar1.TabStop = False
        '
        'lblCustomerCode
        '
        Me.lblCustomerCode.Location = New System.Drawing.Point(8, 20)
        Me.lblCustomerCode.Name = "lblCustomerCode"
        Me.lblCustomerCode.Size = New System.Drawing.Size(100, 15)
        Me.lblCustomerCode.TabIndex = 0
        Me.lblCustomerCode.Text = "Customer Code"
        '
        'txtCustomerCode
        '
        Me.txtCustomerCode.Location = New System.Drawing.Point(113, 17)
        Me.txtCustomerCode.Name = "txtCustomerCode"
        Me.txtCustomerCode.Size = New System.Drawing.Size(151, 20)
        Me.txtCustomerCode.TabIndex = 1
        Me.txtCustomerCode.Tag = "IsRequired"
        Me.txtCustomerCode.ShowOnlyCreditCustomers = True
        Me.txtCustomerCode.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        '
        'lblCustomerName
        '
        Me.lblCustomerName.Location = New System.Drawing.Point(275, 20)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.Size = New System.Drawing.Size(300, 15)
        Me.lblCustomerName.TabIndex = 2
        Me.lblCustomerName.Text = ""
        '
        'lblLastClosingDate
        '
        Me.lblLastClosingDate.Location = New System.Drawing.Point(8, 20)
        Me.lblLastClosingDate.Name = "lblLastClosingDate"
        Me.lblLastClosingDate.Size = New System.Drawing.Size(100, 15)
        Me.lblLastClosingDate.TabIndex = 0
        Me.lblLastClosingDate.Text = "Last Closing"
        '
        'txtLastClosingDate
        '
        Me.txtLastClosingDate.Location = New System.Drawing.Point(113, 17)
        Me.txtLastClosingDate.Name = "txtLastClosingDate"
        Me.txtLastClosingDate.Size = New System.Drawing.Size(150, 20)
        Me.txtLastClosingDate.TabIndex = 1
        Me.txtLastClosingDate.ReadOnly = True
        Me.txtLastClosingDate.TabStop = False
        Me.txtLastClosingDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOpeningBalance
        '
        Me.lblOpeningBalance.Location = New System.Drawing.Point(8, 46)
        Me.lblOpeningBalance.Name = "lblOpeningBalance"
        Me.lblOpeningBalance.Size = New System.Drawing.Size(100, 15)
        Me.lblOpeningBalance.TabIndex = 2
        Me.lblOpeningBalance.Text = "Closing Balance"
        '
        'txtOpeningBalance
        '
        Me.txtOpeningBalance.Location = New System.Drawing.Point(113, 43)
        Me.txtOpeningBalance.Name = "txtOpeningBalance"
        Me.txtOpeningBalance.Size = New System.Drawing.Size(150, 20)
        Me.txtOpeningBalance.TabIndex = 3
        Me.txtOpeningBalance.ReadOnly = True
        Me.txtOpeningBalance.TabStop = False
        Me.txtOpeningBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCreditSales
        '
        Me.lblCreditSales.Location = New System.Drawing.Point(8, 72)
        Me.lblCreditSales.Name = "lblCreditSales"
        Me.lblCreditSales.Size = New System.Drawing.Size(100, 15)
        Me.lblCreditSales.TabIndex = 4
        Me.lblCreditSales.Text = "Credit Sales"
        '
        'txtCreditSales
        '
        Me.txtCreditSales.Location = New System.Drawing.Point(113, 69)
        Me.txtCreditSales.Name = "txtCreditSales"
        Me.txtCreditSales.Size = New System.Drawing.Size(150, 20)
        Me.txtCreditSales.TabIndex = 5
        Me.txtCreditSales.ReadOnly = True
        Me.txtCreditSales.TabStop = False
        Me.txtCreditSales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblReceipts
        '
        Me.lblReceipts.Location = New System.Drawing.Point(8, 98)
        Me.lblReceipts.Name = "lblReceipts"
        Me.lblReceipts.Size = New System.Drawing.Size(100, 15)
        Me.lblReceipts.TabIndex = 6
        Me.lblReceipts.Text = "Receipts"
        '
        'txtReceipts
        '
        Me.txtReceipts.Location = New System.Drawing.Point(113, 95)
        Me.txtReceipts.Name = "txtReceipts"
        Me.txtReceipts.Size = New System.Drawing.Size(150, 20)
        Me.txtReceipts.TabIndex = 7
        Me.txtReceipts.ReadOnly = True
        Me.txtReceipts.TabStop = False
        Me.txtReceipts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPayments
        '
        Me.lblPayments.Location = New System.Drawing.Point(8, 124)
        Me.lblPayments.Name = "lblPayments"
        Me.lblPayments.Size = New System.Drawing.Size(100, 15)
        Me.lblPayments.TabIndex = 8
        Me.lblPayments.Text = "Payments"
        '
        'txtPayments
        '
        Me.txtPayments.Location = New System.Drawing.Point(113, 121)
        Me.txtPayments.Name = "txtPayments"
        Me.txtPayments.Size = New System.Drawing.Size(150, 20)
        Me.txtPayments.TabIndex = 9
        Me.txtPayments.ReadOnly = True
        Me.txtPayments.TabStop = False
        Me.txtPayments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblReceivable
        '
        Me.lblReceivable.Location = New System.Drawing.Point(8, 150)
        Me.lblReceivable.Name = "lblReceivable"
        Me.lblReceivable.Size = New System.Drawing.Size(100, 15)
        Me.lblReceivable.TabIndex = 10
        Me.lblReceivable.Text = "Net Receivable"
        '
        'txtReceivable
        '
        Me.txtReceivable.Location = New System.Drawing.Point(113, 147)
        Me.txtReceivable.Name = "txtReceivable"
        Me.txtReceivable.Size = New System.Drawing.Size(150, 20)
        Me.txtReceivable.TabIndex = 11
        Me.txtReceivable.ReadOnly = True
        Me.txtReceivable.TabStop = False
        Me.txtReceivable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCreditLimit
        '
        Me.lblCreditLimit.Location = New System.Drawing.Point(8, 176)
        Me.lblCreditLimit.Name = "lblCreditLimit"
        Me.lblCreditLimit.Size = New System.Drawing.Size(100, 15)
        Me.lblCreditLimit.TabIndex = 12
        Me.lblCreditLimit.Text = "Credit Limit"
        '
        'txtCreditLimit
        '
        Me.txtCreditLimit.Location = New System.Drawing.Point(113, 173)
        Me.txtCreditLimit.Name = "txtCreditLimit"
        Me.txtCreditLimit.Size = New System.Drawing.Size(150, 20)
        Me.txtCreditLimit.TabIndex = 13
        Me.txtCreditLimit.ReadOnly = True
        Me.txtCreditLimit.TabStop = False
        Me.txtCreditLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblReceiptNo
        '
        Me.lblReceiptNo.Location = New System.Drawing.Point(8, 20)
        Me.lblReceiptNo.Name = "lblReceiptNo"
        Me.lblReceiptNo.Size = New System.Drawing.Size(100, 15)
        Me.lblReceiptNo.TabIndex = 20
        Me.lblReceiptNo.Text = "Receipt No"
        '
        'lblReceiptDate
        '
        Me.lblReceiptDate.Location = New System.Drawing.Point(8, 46)
        Me.lblReceiptDate.Name = "lblReceiptDate"
        Me.lblReceiptDate.Size = New System.Drawing.Size(100, 15)
        Me.lblReceiptDate.TabIndex = 21
        Me.lblReceiptDate.Text = "Receipt Date"
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(8, 72)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(100, 15)
        Me.lblAmount.TabIndex = 22
        Me.lblAmount.Text = "Amount"
        '
        'lblPaymentType
        '
        Me.lblPaymentType.Location = New System.Drawing.Point(8, 98)
        Me.lblPaymentType.Name = "lblPaymentType"
        Me.lblPaymentType.Size = New System.Drawing.Size(100, 15)
        Me.lblPaymentType.TabIndex = 23
        Me.lblPaymentType.Text = "Payment Type"
        '
        'lblCreditCard
        '
        Me.lblCreditCard.Location = New System.Drawing.Point(8, 124)
        Me.lblCreditCard.Name = "lblCreditCard"
        Me.lblCreditCard.Size = New System.Drawing.Size(100, 15)
        Me.lblCreditCard.TabIndex = 24
        Me.lblCreditCard.Text = "Credit Card"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(8, 176)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(100, 15)
        Me.lblComments.TabIndex = 25
        Me.lblComments.Text = "Comments"
        '
        'txtReceiptNo
        '
        Me.txtReceiptNo.Location = New System.Drawing.Point(113, 17)
        Me.txtReceiptNo.Name = "txtReceiptNo"
        Me.txtReceiptNo.Size = New System.Drawing.Size(186, 20)
        Me.txtReceiptNo.TabIndex = 0
        Me.txtReceiptNo.MaxLength = 100
        Me.txtReceiptNo.Tag = "IsRequired"
        '
        'dtpReceiptDate
        '
        Me.dtpReceiptDate.Location = New System.Drawing.Point(113, 43)
        Me.dtpReceiptDate.Name = "dtpReceiptDate"
        Me.dtpReceiptDate.Size = New System.Drawing.Size(186, 20)
        Me.dtpReceiptDate.TabIndex = 1
        Me.dtpReceiptDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpReceiptDate.Tag = "IsRequired"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(113, 69)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(186, 20)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Tag = "IsRequired"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbPaymentType
        '
        Me.cmbPaymentType.Location = New System.Drawing.Point(113, 95)
        Me.cmbPaymentType.Name = "cmbPaymentType"
        Me.cmbPaymentType.Size = New System.Drawing.Size(186, 21)
        Me.cmbPaymentType.TabIndex = 3
        Me.cmbPaymentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaymentType.FormattingEnabled = True
        Me.cmbPaymentType.Tag = "IsRequired"
        '
        'cmbCreditCard
        '
        Me.cmbCreditCard.Location = New System.Drawing.Point(113, 121)
        Me.cmbCreditCard.Name = "cmbCreditCard"
        Me.cmbCreditCard.Size = New System.Drawing.Size(186, 21)
        Me.cmbCreditCard.TabIndex = 4
        Me.cmbCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCreditCard.FormattingEnabled = True
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(113, 173)
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(186, 50)
        Me.txtComments.TabIndex = 6
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        '
        'lblBankName
        '
        Me.lblBankName.Location = New System.Drawing.Point(8, 22)
        Me.lblBankName.Name = "lblBankName"
        Me.lblBankName.Size = New System.Drawing.Size(90, 15)
        Me.lblBankName.TabIndex = 2
        Me.lblBankName.Text = "Bank Name"
        '
        'txtBankName
        '
        Me.txtBankName.Location = New System.Drawing.Point(100, 19)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(186, 20)
        Me.txtBankName.TabIndex = 0
        Me.txtBankName.MaxLength = 250
        '
        'lblChequeNo
        '
        Me.lblChequeNo.Location = New System.Drawing.Point(8, 48)
        Me.lblChequeNo.Name = "lblChequeNo"
        Me.lblChequeNo.Size = New System.Drawing.Size(90, 15)
        Me.lblChequeNo.TabIndex = 3
        Me.lblChequeNo.Text = "Cheque No"
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(100, 45)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(186, 20)
        Me.txtChequeNo.TabIndex = 1
        Me.txtChequeNo.MaxLength = 100
        '
        'optReceipt
        '
        Me.optReceipt.Checked = True
        Me.optReceipt.Location = New System.Drawing.Point(320, 17)
        Me.optReceipt.Name = "optReceipt"
        Me.optReceipt.Size = New System.Drawing.Size(90, 20)
        Me.optReceipt.TabIndex = 7
        Me.optReceipt.TabStop = True
        Me.optReceipt.Text = "Receipt"
        Me.optReceipt.UseVisualStyleBackColor = True
        '
        'optPayment
        '
        Me.optPayment.Location = New System.Drawing.Point(420, 17)
        Me.optPayment.Name = "optPayment"
        Me.optPayment.Size = New System.Drawing.Size(90, 20)
        Me.optPayment.TabIndex = 8
        Me.optPayment.Text = "Payment"
        Me.optPayment.UseVisualStyleBackColor = True
        '
        'grpCheque
        '
        Me.grpCheque.Controls.Add(Me.lblBankName)
        Me.grpCheque.Controls.Add(Me.txtBankName)
        Me.grpCheque.Controls.Add(Me.lblChequeNo)
        Me.grpCheque.Controls.Add(Me.txtChequeNo)
        Me.grpCheque.Location = New System.Drawing.Point(310, 90)
        Me.grpCheque.Name = "grpCheque"
        Me.grpCheque.Size = New System.Drawing.Size(300, 80)
        Me.grpCheque.TabIndex = 5
        Me.grpCheque.TabStop = False
        Me.grpCheque.Text = "Cheque"
        Me.grpCheque.FlatStyle = System.Windows.Forms.FlatStyle.System
        '
        'frmCustomerReceipt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 608)
        Me.Controls.Add(Me.TabReceipt)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmCustomerReceipt"
        Me.Text = "Customer Receipt"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabReceipt.ResumeLayout(False)
        Me.TabPgReceipt.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpSummary.ResumeLayout(False)
        Me.grpSummary.PerformLayout()
        Me.grpReceipt.ResumeLayout(False)
        Me.grpReceipt.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.grpCheque.ResumeLayout(False)
        Me.grpCheque.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents TabReceipt As System.Windows.Forms.TabControl
    Friend WithEvents TabPgReceipt As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpSummary As System.Windows.Forms.GroupBox
    Friend WithEvents grpReceipt As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents lblCustomerCode As System.Windows.Forms.Label
    Friend WithEvents txtCustomerCode As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents lblCustomerName As System.Windows.Forms.Label
    Friend WithEvents lblLastClosingDate As System.Windows.Forms.Label
    Friend WithEvents txtLastClosingDate As System.Windows.Forms.TextBox
    Friend WithEvents lblOpeningBalance As System.Windows.Forms.Label
    Friend WithEvents txtOpeningBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblCreditSales As System.Windows.Forms.Label
    Friend WithEvents txtCreditSales As System.Windows.Forms.TextBox
    Friend WithEvents lblReceipts As System.Windows.Forms.Label
    Friend WithEvents txtReceipts As System.Windows.Forms.TextBox
    Friend WithEvents lblPayments As System.Windows.Forms.Label
    Friend WithEvents txtPayments As System.Windows.Forms.TextBox
    Friend WithEvents lblReceivable As System.Windows.Forms.Label
    Friend WithEvents txtReceivable As System.Windows.Forms.TextBox
    Friend WithEvents lblCreditLimit As System.Windows.Forms.Label
    Friend WithEvents txtCreditLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblReceiptNo As System.Windows.Forms.Label
    Friend WithEvents lblReceiptDate As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblPaymentType As System.Windows.Forms.Label
    Friend WithEvents lblCreditCard As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtReceiptNo As System.Windows.Forms.TextBox
    Friend WithEvents dtpReceiptDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents cmbPaymentType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCreditCard As System.Windows.Forms.ComboBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents grpCheque As System.Windows.Forms.GroupBox
    Friend WithEvents lblBankName As System.Windows.Forms.Label
    Friend WithEvents txtBankName As System.Windows.Forms.TextBox
    Friend WithEvents lblChequeNo As System.Windows.Forms.Label
    Friend WithEvents txtChequeNo As System.Windows.Forms.TextBox
    Friend WithEvents optReceipt As System.Windows.Forms.RadioButton
    Friend WithEvents optPayment As System.Windows.Forms.RadioButton
End Class
