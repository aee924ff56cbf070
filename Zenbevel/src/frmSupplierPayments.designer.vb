<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupplierPayments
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
        Me.TabCity = New System.Windows.Forms.TabControl
        Me.TabPgSupplierPayments = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.grpInvoice = New System.Windows.Forms.GroupBox
        Me.txtInvoiceNo = New Zenbevel.uiCtrlInvoiceCode
        Me.txtInvoiceAmount = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtNetPayables = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPaidAmount = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtReturns = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPurchases = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtOpeningBalance = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtAdjustmentAmount = New System.Windows.Forms.TextBox
        Me.chkCheckBounce = New System.Windows.Forms.CheckBox
        Me.grpCheque = New System.Windows.Forms.GroupBox
        Me.txtBankName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbPaymentMode = New System.Windows.Forms.ComboBox
        Me.dtpPaymentDate = New System.Windows.Forms.DateTimePicker
        Me.cmbSupplierName = New System.Windows.Forms.ComboBox
        Me.lblComments = New System.Windows.Forms.Label
        Me.lblSortOrder = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.txtPaymentAmount = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkShowPaymentsAfterLastClosing = New System.Windows.Forms.CheckBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.btnNew = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnPrint = New System.Windows.Forms.Button
        Me.TabCity.SuspendLayout()
        Me.TabPgSupplierPayments.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpInvoice.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpCheque.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCity
        '
        Me.TabCity.Controls.Add(Me.TabPgSupplierPayments)
        Me.TabCity.Location = New System.Drawing.Point(0, 0)
        Me.TabCity.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCity.Name = "TabCity"
        Me.TabCity.Padding = New System.Drawing.Point(0, 0)
        Me.TabCity.SelectedIndex = 0
        Me.TabCity.Size = New System.Drawing.Size(1028, 556)
        Me.TabCity.TabIndex = 0
        '
        'TabPgSupplierPayments
        '
        Me.TabPgSupplierPayments.Controls.Add(Me.GroupBox4)
        Me.TabPgSupplierPayments.Controls.Add(Me.GroupBox1)
        Me.TabPgSupplierPayments.Controls.Add(Me.GroupBox2)
        Me.TabPgSupplierPayments.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSupplierPayments.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSupplierPayments.Name = "TabPgSupplierPayments"
        Me.TabPgSupplierPayments.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgSupplierPayments.TabIndex = 0
        Me.TabPgSupplierPayments.Text = "Supplier Payments"
        Me.TabPgSupplierPayments.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.grpInvoice)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtNetPayables)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtPaidAmount)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtReturns)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtPurchases)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtOpeningBalance)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 144)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(993, 115)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Payment Detail"
        '
        'grpInvoice
        '
        Me.grpInvoice.Controls.Add(Me.txtInvoiceNo)
        Me.grpInvoice.Controls.Add(Me.txtInvoiceAmount)
        Me.grpInvoice.Controls.Add(Me.Label10)
        Me.grpInvoice.Controls.Add(Me.Label9)
        Me.grpInvoice.Location = New System.Drawing.Point(444, 11)
        Me.grpInvoice.Name = "grpInvoice"
        Me.grpInvoice.Size = New System.Drawing.Size(193, 97)
        Me.grpInvoice.TabIndex = 1
        Me.grpInvoice.TabStop = False
        Me.grpInvoice.Text = "Invoice Detail"
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.AdjustmentAmount = 0
        Me.txtInvoiceNo.FilterByShopID = 0
        Me.txtInvoiceNo.FilterBySupplierID = 0
        Me.txtInvoiceNo.InvoiceAmount = 0
        Me.txtInvoiceNo.InvoiceCode = ""
        Me.txtInvoiceNo.InvoiceID = 0
        Me.txtInvoiceNo.LastClosingDate = New Date(CType(0, Long))
        Me.txtInvoiceNo.Location = New System.Drawing.Point(7, 29)
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(176, 20)
        Me.txtInvoiceNo.TabIndex = 28
        Me.txtInvoiceNo.Tag = Nothing
        '
        'txtInvoiceAmount
        '
        Me.txtInvoiceAmount.Enabled = False
        Me.txtInvoiceAmount.Location = New System.Drawing.Point(9, 71)
        Me.txtInvoiceAmount.MaxLength = 5
        Me.txtInvoiceAmount.Name = "txtInvoiceAmount"
        Me.txtInvoiceAmount.ReadOnly = True
        Me.txtInvoiceAmount.Size = New System.Drawing.Size(174, 20)
        Me.txtInvoiceAmount.TabIndex = 27
        Me.txtInvoiceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 15)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Total Amount"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Invoice No"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(226, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 15)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Net Payable"
        '
        'txtNetPayables
        '
        Me.txtNetPayables.Location = New System.Drawing.Point(333, 44)
        Me.txtNetPayables.MaxLength = 5
        Me.txtNetPayables.Name = "txtNetPayables"
        Me.txtNetPayables.ReadOnly = True
        Me.txtNetPayables.Size = New System.Drawing.Size(105, 20)
        Me.txtNetPayables.TabIndex = 22
        Me.txtNetPayables.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(226, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 15)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Paid Amount"
        '
        'txtPaidAmount
        '
        Me.txtPaidAmount.Location = New System.Drawing.Point(333, 18)
        Me.txtPaidAmount.MaxLength = 5
        Me.txtPaidAmount.Name = "txtPaidAmount"
        Me.txtPaidAmount.ReadOnly = True
        Me.txtPaidAmount.Size = New System.Drawing.Size(105, 20)
        Me.txtPaidAmount.TabIndex = 20
        Me.txtPaidAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 15)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Total Returns"
        '
        'txtReturns
        '
        Me.txtReturns.Location = New System.Drawing.Point(112, 71)
        Me.txtReturns.MaxLength = 5
        Me.txtReturns.Name = "txtReturns"
        Me.txtReturns.ReadOnly = True
        Me.txtReturns.Size = New System.Drawing.Size(105, 20)
        Me.txtReturns.TabIndex = 18
        Me.txtReturns.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 15)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Total Purchases"
        '
        'txtPurchases
        '
        Me.txtPurchases.Location = New System.Drawing.Point(112, 45)
        Me.txtPurchases.MaxLength = 5
        Me.txtPurchases.Name = "txtPurchases"
        Me.txtPurchases.ReadOnly = True
        Me.txtPurchases.Size = New System.Drawing.Size(105, 20)
        Me.txtPurchases.TabIndex = 16
        Me.txtPurchases.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Openinig  Balance"
        '
        'txtOpeningBalance
        '
        Me.txtOpeningBalance.Location = New System.Drawing.Point(112, 19)
        Me.txtOpeningBalance.MaxLength = 5
        Me.txtOpeningBalance.Name = "txtOpeningBalance"
        Me.txtOpeningBalance.ReadOnly = True
        Me.txtOpeningBalance.Size = New System.Drawing.Size(105, 20)
        Me.txtOpeningBalance.TabIndex = 14
        Me.txtOpeningBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtAdjustmentAmount)
        Me.GroupBox1.Controls.Add(Me.chkCheckBounce)
        Me.GroupBox1.Controls.Add(Me.grpCheque)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbPaymentMode)
        Me.GroupBox1.Controls.Add(Me.dtpPaymentDate)
        Me.GroupBox1.Controls.Add(Me.cmbSupplierName)
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.lblSortOrder)
        Me.GroupBox1.Controls.Add(Me.lblCode)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.txtPaymentAmount)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 135)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtAdjustmentAmount
        '
        Me.txtAdjustmentAmount.Location = New System.Drawing.Point(672, 40)
        Me.txtAdjustmentAmount.MaxLength = 50
        Me.txtAdjustmentAmount.Name = "txtAdjustmentAmount"
        Me.txtAdjustmentAmount.Size = New System.Drawing.Size(186, 20)
        Me.txtAdjustmentAmount.TabIndex = 17
        Me.txtAdjustmentAmount.Tag = ""
        Me.txtAdjustmentAmount.Visible = False
        '
        'chkCheckBounce
        '
        Me.chkCheckBounce.AutoSize = True
        Me.chkCheckBounce.Location = New System.Drawing.Point(672, 14)
        Me.chkCheckBounce.Name = "chkCheckBounce"
        Me.chkCheckBounce.Size = New System.Drawing.Size(108, 17)
        Me.chkCheckBounce.TabIndex = 6
        Me.chkCheckBounce.Text = "Is Check Bounce"
        Me.chkCheckBounce.UseVisualStyleBackColor = True
        Me.chkCheckBounce.Visible = False
        '
        'grpCheque
        '
        Me.grpCheque.Controls.Add(Me.txtBankName)
        Me.grpCheque.Controls.Add(Me.Label3)
        Me.grpCheque.Controls.Add(Me.Label2)
        Me.grpCheque.Controls.Add(Me.txtNumber)
        Me.grpCheque.Location = New System.Drawing.Point(321, 61)
        Me.grpCheque.Name = "grpCheque"
        Me.grpCheque.Size = New System.Drawing.Size(319, 65)
        Me.grpCheque.TabIndex = 10
        Me.grpCheque.TabStop = False
        Me.grpCheque.Text = "Cheque Detail"
        '
        'txtBankName
        '
        Me.txtBankName.Location = New System.Drawing.Point(123, 38)
        Me.txtBankName.MaxLength = 25
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(186, 20)
        Me.txtBankName.TabIndex = 3
        Me.txtBankName.Tag = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Bank Name"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Number"
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(123, 13)
        Me.txtNumber.MaxLength = 25
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(186, 20)
        Me.txtNumber.TabIndex = 1
        Me.txtNumber.Tag = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(318, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Comments"
        '
        'cmbPaymentMode
        '
        Me.cmbPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaymentMode.FormattingEnabled = True
        Me.cmbPaymentMode.Location = New System.Drawing.Point(115, 93)
        Me.cmbPaymentMode.Name = "cmbPaymentMode"
        Me.cmbPaymentMode.Size = New System.Drawing.Size(168, 21)
        Me.cmbPaymentMode.TabIndex = 7
        Me.cmbPaymentMode.Tag = "IsRequired"
        '
        'dtpPaymentDate
        '
        Me.dtpPaymentDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpPaymentDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPaymentDate.Location = New System.Drawing.Point(115, 41)
        Me.dtpPaymentDate.Name = "dtpPaymentDate"
        Me.dtpPaymentDate.Size = New System.Drawing.Size(167, 20)
        Me.dtpPaymentDate.TabIndex = 3
        '
        'cmbSupplierName
        '
        Me.cmbSupplierName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbSupplierName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbSupplierName.FormattingEnabled = True
        Me.cmbSupplierName.Location = New System.Drawing.Point(114, 14)
        Me.cmbSupplierName.Name = "cmbSupplierName"
        Me.cmbSupplierName.Size = New System.Drawing.Size(168, 21)
        Me.cmbSupplierName.TabIndex = 1
        Me.cmbSupplierName.Tag = "IsRequired"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(8, 96)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(100, 15)
        Me.lblComments.TabIndex = 6
        Me.lblComments.Text = "Payment Mode"
        '
        'lblSortOrder
        '
        Me.lblSortOrder.Location = New System.Drawing.Point(8, 69)
        Me.lblSortOrder.Name = "lblSortOrder"
        Me.lblSortOrder.Size = New System.Drawing.Size(100, 15)
        Me.lblSortOrder.TabIndex = 4
        Me.lblSortOrder.Text = "Payment Amount"
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 45)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(100, 15)
        Me.lblCode.TabIndex = 2
        Me.lblCode.Text = "Payment Date"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(444, 13)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(186, 47)
        Me.txtComments.TabIndex = 9
        '
        'txtPaymentAmount
        '
        Me.txtPaymentAmount.Location = New System.Drawing.Point(115, 67)
        Me.txtPaymentAmount.MaxLength = 10
        Me.txtPaymentAmount.Name = "txtPaymentAmount"
        Me.txtPaymentAmount.Size = New System.Drawing.Size(168, 20)
        Me.txtPaymentAmount.TabIndex = 5
        Me.txtPaymentAmount.Tag = "IsRequired"
        Me.txtPaymentAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(7, 17)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Supplier Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkShowPaymentsAfterLastClosing)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 265)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 262)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Show Payments  After Last Closing"
        '
        'chkShowPaymentsAfterLastClosing
        '
        Me.chkShowPaymentsAfterLastClosing.AutoSize = True
        Me.chkShowPaymentsAfterLastClosing.Location = New System.Drawing.Point(181, 0)
        Me.chkShowPaymentsAfterLastClosing.Name = "chkShowPaymentsAfterLastClosing"
        Me.chkShowPaymentsAfterLastClosing.Size = New System.Drawing.Size(15, 14)
        Me.chkShowPaymentsAfterLastClosing.TabIndex = 0
        Me.chkShowPaymentsAfterLastClosing.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 57)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 202)
        Me.grdAllRecords.TabIndex = 2
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 25)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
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
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 8
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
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
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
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
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 6
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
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
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 5
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnPrint)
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
        Me.Panel1.TabIndex = 5
        '
        'btnPrint
        '
        Me.btnPrint.Image = My.Resources.Resources.Print_Coupans
        Me.btnPrint.Location = New System.Drawing.Point(896, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnPrint.TabIndex = 10
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.Text = " "
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'frmSupplierPayments
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCity)
        Me.KeyPreview = True
        Me.Name = "frmSupplierPayments"
        Me.Text = "Supplier Payments"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCity.ResumeLayout(False)
        Me.TabPgSupplierPayments.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpInvoice.ResumeLayout(False)
        Me.grpInvoice.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpCheque.ResumeLayout(False)
        Me.grpCheque.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCity As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSupplierPayments As System.Windows.Forms.TabPage
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpInvoice As System.Windows.Forms.GroupBox
    Friend WithEvents txtInvoiceAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNetPayables As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPaidAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtReturns As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPurchases As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOpeningBalance As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowPaymentsAfterLastClosing As System.Windows.Forms.CheckBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpCheque As System.Windows.Forms.GroupBox
    Friend WithEvents txtBankName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents dtpPaymentDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbSupplierName As System.Windows.Forms.ComboBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblSortOrder As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtPaymentAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents chkCheckBounce As System.Windows.Forms.CheckBox
    Friend WithEvents txtAdjustmentAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceNo As Zenbevel.uiCtrlInvoiceCode
    Friend WithEvents btnPrint As System.Windows.Forms.Button
End Class
