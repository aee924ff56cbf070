Partial Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCashDifference = New System.Windows.Forms.TextBox
        Me.chkSystemCash = New System.Windows.Forms.CheckBox
        Me.fraSysCash = New System.Windows.Forms.GroupBox
        Me.txtCash = New System.Windows.Forms.TextBox
        Me.txtSystemCash = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtClosingBalance = New System.Windows.Forms.TextBox
        Me.txtCashSubmitted = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.btnShiftSalesReport = New System.Windows.Forms.Button
        Me.btnPOSCashFlow = New System.Windows.Forms.Button
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.TabPgDaySummaryReport = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnPOSCashFlow3inch = New System.Windows.Forms.Button
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPhysicalAmmount20 = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash20 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtPhysicalCash1000Amount = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash5000 = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash1000 = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash5000Amount = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPhysicalCash500Amount = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash500 = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash100Amount = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash50Amount = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash10Amount = New System.Windows.Forms.TextBox
        Me.txtPhysicalCashOtherAmount = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPhysicalCashOthher = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash50 = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash10 = New System.Windows.Forms.TextBox
        Me.txtPhysicalCash100 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtSDRDate = New System.Windows.Forms.DateTimePicker
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox
        Me.UilstShop = New Zenbevel.uiListControl
        Me.grpBoxDateRange = New System.Windows.Forms.GroupBox
        Me.chkALL = New System.Windows.Forms.CheckBox
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.lblSeparator = New System.Windows.Forms.Label
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.TabDaySummaryReport = New System.Windows.Forms.TabControl
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.fraSysCash.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgDaySummaryReport.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        Me.grpBoxDateRange.SuspendLayout()
        Me.TabDaySummaryReport.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(198, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(60, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "Cash Diff"
        '
        'txtCashDifference
        '
        Me.txtCashDifference.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashDifference.Location = New System.Drawing.Point(188, 36)
        Me.txtCashDifference.MaxLength = 50
        Me.txtCashDifference.Name = "txtCashDifference"
        Me.txtCashDifference.ReadOnly = True
        Me.txtCashDifference.Size = New System.Drawing.Size(81, 21)
        Me.txtCashDifference.TabIndex = 2
        Me.txtCashDifference.Tag = ""
        Me.txtCashDifference.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkSystemCash
        '
        Me.chkSystemCash.AutoSize = True
        Me.chkSystemCash.Location = New System.Drawing.Point(287, 104)
        Me.chkSystemCash.Name = "chkSystemCash"
        Me.chkSystemCash.Size = New System.Drawing.Size(137, 17)
        Me.chkSystemCash.TabIndex = 2
        Me.chkSystemCash.Text = "Show System Cash"
        Me.chkSystemCash.UseVisualStyleBackColor = True
        '
        'fraSysCash
        '
        Me.fraSysCash.Controls.Add(Me.Label24)
        Me.fraSysCash.Controls.Add(Me.txtCashDifference)
        Me.fraSysCash.Controls.Add(Me.txtCash)
        Me.fraSysCash.Controls.Add(Me.txtSystemCash)
        Me.fraSysCash.Controls.Add(Me.Label22)
        Me.fraSysCash.Controls.Add(Me.Label23)
        Me.fraSysCash.Location = New System.Drawing.Point(279, 190)
        Me.fraSysCash.Name = "fraSysCash"
        Me.fraSysCash.Size = New System.Drawing.Size(275, 69)
        Me.fraSysCash.TabIndex = 4
        Me.fraSysCash.TabStop = False
        '
        'txtCash
        '
        Me.txtCash.BackColor = System.Drawing.SystemColors.Window
        Me.txtCash.Location = New System.Drawing.Point(98, 36)
        Me.txtCash.MaxLength = 50
        Me.txtCash.Name = "txtCash"
        Me.txtCash.ReadOnly = True
        Me.txtCash.Size = New System.Drawing.Size(81, 21)
        Me.txtCash.TabIndex = 1
        Me.txtCash.Tag = ""
        Me.txtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSystemCash
        '
        Me.txtSystemCash.BackColor = System.Drawing.SystemColors.Window
        Me.txtSystemCash.Location = New System.Drawing.Point(8, 36)
        Me.txtSystemCash.MaxLength = 50
        Me.txtSystemCash.Name = "txtSystemCash"
        Me.txtSystemCash.ReadOnly = True
        Me.txtSystemCash.Size = New System.Drawing.Size(81, 21)
        Me.txtSystemCash.TabIndex = 0
        Me.txtSystemCash.Tag = ""
        Me.txtSystemCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(95, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Physical Cash"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(7, 17)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(83, 13)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "System Cash"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtClosingBalance)
        Me.GroupBox5.Controls.Add(Me.txtCashSubmitted)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Location = New System.Drawing.Point(279, 119)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(275, 65)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'txtClosingBalance
        '
        Me.txtClosingBalance.BackColor = System.Drawing.SystemColors.Window
        Me.txtClosingBalance.Location = New System.Drawing.Point(145, 36)
        Me.txtClosingBalance.MaxLength = 50
        Me.txtClosingBalance.Name = "txtClosingBalance"
        Me.txtClosingBalance.ReadOnly = True
        Me.txtClosingBalance.Size = New System.Drawing.Size(117, 21)
        Me.txtClosingBalance.TabIndex = 1
        Me.txtClosingBalance.Tag = ""
        Me.txtClosingBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCashSubmitted
        '
        Me.txtCashSubmitted.Location = New System.Drawing.Point(11, 36)
        Me.txtCashSubmitted.MaxLength = 50
        Me.txtCashSubmitted.Name = "txtCashSubmitted"
        Me.txtCashSubmitted.Size = New System.Drawing.Size(117, 21)
        Me.txtCashSubmitted.TabIndex = 0
        Me.txtCashSubmitted.Tag = ""
        Me.txtCashSubmitted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(166, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(75, 13)
        Me.Label21.TabIndex = 19
        Me.Label21.Text = "Closing Bal."
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(46, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Cash Submitted"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(141, 184)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 13)
        Me.Label20.TabIndex = 55
        Me.Label20.Text = "* = "
        '
        'btnShiftSalesReport
        '
        Me.btnShiftSalesReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShiftSalesReport.Location = New System.Drawing.Point(703, 190)
        Me.btnShiftSalesReport.Name = "btnShiftSalesReport"
        Me.btnShiftSalesReport.Size = New System.Drawing.Size(143, 23)
        Me.btnShiftSalesReport.TabIndex = 2
        Me.btnShiftSalesReport.Text = "Shift Sales Report"
        Me.btnShiftSalesReport.UseVisualStyleBackColor = True
        '
        'btnPOSCashFlow
        '
        Me.btnPOSCashFlow.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPOSCashFlow.Location = New System.Drawing.Point(852, 190)
        Me.btnPOSCashFlow.Name = "btnPOSCashFlow"
        Me.btnPOSCashFlow.Size = New System.Drawing.Size(137, 23)
        Me.btnPOSCashFlow.TabIndex = 3
        Me.btnPOSCashFlow.Text = "POS Cash Flow Report"
        Me.btnPOSCashFlow.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 41)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 143)
        Me.grdAllRecords.TabIndex = 1
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'TabPgDaySummaryReport
        '
        Me.TabPgDaySummaryReport.Controls.Add(Me.GroupBox2)
        Me.TabPgDaySummaryReport.Controls.Add(Me.GroupBox1)
        Me.TabPgDaySummaryReport.Location = New System.Drawing.Point(4, 22)
        Me.TabPgDaySummaryReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgDaySummaryReport.Name = "TabPgDaySummaryReport"
        Me.TabPgDaySummaryReport.Size = New System.Drawing.Size(1020, 524)
        Me.TabPgDaySummaryReport.TabIndex = 0
        Me.TabPgDaySummaryReport.Text = "POS Cash Flow"
        Me.TabPgDaySummaryReport.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPOSCashFlow3inch)
        Me.GroupBox2.Controls.Add(Me.btnShiftSalesReport)
        Me.GroupBox2.Controls.Add(Me.btnPOSCashFlow)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 293)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 223)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'btnPOSCashFlow3inch
        '
        Me.btnPOSCashFlow3inch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPOSCashFlow3inch.Location = New System.Drawing.Point(498, 190)
        Me.btnPOSCashFlow3inch.Name = "btnPOSCashFlow3inch"
        Me.btnPOSCashFlow3inch.Size = New System.Drawing.Size(199, 23)
        Me.btnPOSCashFlow3inch.TabIndex = 4
        Me.btnPOSCashFlow3inch.Text = "POS Cash Flow Report(3 inch)"
        Me.btnPOSCashFlow3inch.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 0
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 285)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.chkSystemCash)
        Me.GroupBox3.Controls.Add(Me.fraSysCash)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.txtMessage)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.dtSDRDate)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(421, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(566, 267)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalAmmount20)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash20)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash1000Amount)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash5000)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash1000)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash5000Amount)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash500Amount)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash500)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash100Amount)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash50Amount)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash10Amount)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCashOtherAmount)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCashOthher)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash50)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash10)
        Me.GroupBox4.Controls.Add(Me.txtPhysicalCash100)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(6, 20)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(267, 239)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Physical Cash"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(141, 135)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "* = "
        '
        'txtPhysicalAmmount20
        '
        Me.txtPhysicalAmmount20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalAmmount20.Location = New System.Drawing.Point(178, 135)
        Me.txtPhysicalAmmount20.MaxLength = 50
        Me.txtPhysicalAmmount20.Name = "txtPhysicalAmmount20"
        Me.txtPhysicalAmmount20.ReadOnly = True
        Me.txtPhysicalAmmount20.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalAmmount20.TabIndex = 58
        Me.txtPhysicalAmmount20.Tag = "ReadOnly"
        Me.txtPhysicalAmmount20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash20
        '
        Me.txtPhysicalCash20.Location = New System.Drawing.Point(64, 135)
        Me.txtPhysicalCash20.MaxLength = 50
        Me.txtPhysicalCash20.Name = "txtPhysicalCash20"
        Me.txtPhysicalCash20.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash20.TabIndex = 5
        Me.txtPhysicalCash20.Tag = ""
        Me.txtPhysicalCash20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(9, 138)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(23, 13)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "20"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(141, 159)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(32, 13)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "* = "
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(141, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 13)
        Me.Label17.TabIndex = 52
        Me.Label17.Text = "* = "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(141, 90)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 13)
        Me.Label15.TabIndex = 50
        Me.Label15.Text = "* = "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(141, 66)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "* = "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(141, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "* = "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(141, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 13)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "* = "
        '
        'txtPhysicalCash1000Amount
        '
        Me.txtPhysicalCash1000Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash1000Amount.Location = New System.Drawing.Point(178, 38)
        Me.txtPhysicalCash1000Amount.MaxLength = 50
        Me.txtPhysicalCash1000Amount.Name = "txtPhysicalCash1000Amount"
        Me.txtPhysicalCash1000Amount.ReadOnly = True
        Me.txtPhysicalCash1000Amount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash1000Amount.TabIndex = 46
        Me.txtPhysicalCash1000Amount.Tag = "ReadOnly"
        Me.txtPhysicalCash1000Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash5000
        '
        Me.txtPhysicalCash5000.Location = New System.Drawing.Point(64, 14)
        Me.txtPhysicalCash5000.MaxLength = 50
        Me.txtPhysicalCash5000.Name = "txtPhysicalCash5000"
        Me.txtPhysicalCash5000.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash5000.TabIndex = 0
        Me.txtPhysicalCash5000.Tag = ""
        Me.txtPhysicalCash5000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash1000
        '
        Me.txtPhysicalCash1000.Location = New System.Drawing.Point(64, 38)
        Me.txtPhysicalCash1000.MaxLength = 50
        Me.txtPhysicalCash1000.Name = "txtPhysicalCash1000"
        Me.txtPhysicalCash1000.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash1000.TabIndex = 1
        Me.txtPhysicalCash1000.Tag = ""
        Me.txtPhysicalCash1000.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash5000Amount
        '
        Me.txtPhysicalCash5000Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash5000Amount.Location = New System.Drawing.Point(178, 14)
        Me.txtPhysicalCash5000Amount.MaxLength = 50
        Me.txtPhysicalCash5000Amount.Name = "txtPhysicalCash5000Amount"
        Me.txtPhysicalCash5000Amount.ReadOnly = True
        Me.txtPhysicalCash5000Amount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash5000Amount.TabIndex = 43
        Me.txtPhysicalCash5000Amount.Tag = "ReadOnly"
        Me.txtPhysicalCash5000Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "5000"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "1000"
        '
        'txtPhysicalCash500Amount
        '
        Me.txtPhysicalCash500Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash500Amount.Location = New System.Drawing.Point(178, 62)
        Me.txtPhysicalCash500Amount.MaxLength = 50
        Me.txtPhysicalCash500Amount.Name = "txtPhysicalCash500Amount"
        Me.txtPhysicalCash500Amount.ReadOnly = True
        Me.txtPhysicalCash500Amount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash500Amount.TabIndex = 40
        Me.txtPhysicalCash500Amount.Tag = "ReadOnly"
        Me.txtPhysicalCash500Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash500
        '
        Me.txtPhysicalCash500.Location = New System.Drawing.Point(64, 62)
        Me.txtPhysicalCash500.MaxLength = 50
        Me.txtPhysicalCash500.Name = "txtPhysicalCash500"
        Me.txtPhysicalCash500.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash500.TabIndex = 2
        Me.txtPhysicalCash500.Tag = ""
        Me.txtPhysicalCash500.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash100Amount
        '
        Me.txtPhysicalCash100Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash100Amount.Location = New System.Drawing.Point(178, 86)
        Me.txtPhysicalCash100Amount.MaxLength = 50
        Me.txtPhysicalCash100Amount.Name = "txtPhysicalCash100Amount"
        Me.txtPhysicalCash100Amount.ReadOnly = True
        Me.txtPhysicalCash100Amount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash100Amount.TabIndex = 38
        Me.txtPhysicalCash100Amount.Tag = "ReadOnly"
        Me.txtPhysicalCash100Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash50Amount
        '
        Me.txtPhysicalCash50Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash50Amount.Location = New System.Drawing.Point(178, 110)
        Me.txtPhysicalCash50Amount.MaxLength = 50
        Me.txtPhysicalCash50Amount.Name = "txtPhysicalCash50Amount"
        Me.txtPhysicalCash50Amount.ReadOnly = True
        Me.txtPhysicalCash50Amount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash50Amount.TabIndex = 37
        Me.txtPhysicalCash50Amount.Tag = "ReadOnly"
        Me.txtPhysicalCash50Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash10Amount
        '
        Me.txtPhysicalCash10Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash10Amount.Location = New System.Drawing.Point(178, 159)
        Me.txtPhysicalCash10Amount.MaxLength = 50
        Me.txtPhysicalCash10Amount.Name = "txtPhysicalCash10Amount"
        Me.txtPhysicalCash10Amount.ReadOnly = True
        Me.txtPhysicalCash10Amount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash10Amount.TabIndex = 36
        Me.txtPhysicalCash10Amount.Tag = "ReadOnly"
        Me.txtPhysicalCash10Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCashOtherAmount
        '
        Me.txtPhysicalCashOtherAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCashOtherAmount.Location = New System.Drawing.Point(178, 184)
        Me.txtPhysicalCashOtherAmount.MaxLength = 50
        Me.txtPhysicalCashOtherAmount.Name = "txtPhysicalCashOtherAmount"
        Me.txtPhysicalCashOtherAmount.ReadOnly = True
        Me.txtPhysicalCashOtherAmount.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCashOtherAmount.TabIndex = 35
        Me.txtPhysicalCashOtherAmount.Tag = "ReadOnly"
        Me.txtPhysicalCashOtherAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash
        '
        Me.txtPhysicalCash.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhysicalCash.Location = New System.Drawing.Point(178, 210)
        Me.txtPhysicalCash.MaxLength = 50
        Me.txtPhysicalCash.Name = "txtPhysicalCash"
        Me.txtPhysicalCash.ReadOnly = True
        Me.txtPhysicalCash.Size = New System.Drawing.Size(82, 21)
        Me.txtPhysicalCash.TabIndex = 7
        Me.txtPhysicalCash.Tag = "ReadOnly"
        Me.txtPhysicalCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 210)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Physcial Cash"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 184)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Other"
        '
        'txtPhysicalCashOthher
        '
        Me.txtPhysicalCashOthher.Location = New System.Drawing.Point(64, 184)
        Me.txtPhysicalCashOthher.MaxLength = 50
        Me.txtPhysicalCashOthher.Name = "txtPhysicalCashOthher"
        Me.txtPhysicalCashOthher.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCashOthher.TabIndex = 7
        Me.txtPhysicalCashOthher.Tag = ""
        Me.txtPhysicalCashOthher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash50
        '
        Me.txtPhysicalCash50.Location = New System.Drawing.Point(64, 110)
        Me.txtPhysicalCash50.MaxLength = 50
        Me.txtPhysicalCash50.Name = "txtPhysicalCash50"
        Me.txtPhysicalCash50.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash50.TabIndex = 4
        Me.txtPhysicalCash50.Tag = ""
        Me.txtPhysicalCash50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash10
        '
        Me.txtPhysicalCash10.Location = New System.Drawing.Point(64, 159)
        Me.txtPhysicalCash10.MaxLength = 50
        Me.txtPhysicalCash10.Name = "txtPhysicalCash10"
        Me.txtPhysicalCash10.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash10.TabIndex = 6
        Me.txtPhysicalCash10.Tag = ""
        Me.txtPhysicalCash10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalCash100
        '
        Me.txtPhysicalCash100.Location = New System.Drawing.Point(64, 86)
        Me.txtPhysicalCash100.MaxLength = 50
        Me.txtPhysicalCash100.Name = "txtPhysicalCash100"
        Me.txtPhysicalCash100.Size = New System.Drawing.Size(70, 21)
        Me.txtPhysicalCash100.TabIndex = 3
        Me.txtPhysicalCash100.Tag = ""
        Me.txtPhysicalCash100.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 161)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "10"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "50"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "500"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "100"
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(342, 47)
        Me.txtMessage.MaxLength = 50
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(208, 51)
        Me.txtMessage.TabIndex = 1
        Me.txtMessage.Tag = ""
        Me.txtMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(279, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Message"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(285, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Date"
        '
        'dtSDRDate
        '
        Me.dtSDRDate.CustomFormat = "dd-MMM-yyyy   hh:mm:ss tt"
        Me.dtSDRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtSDRDate.Location = New System.Drawing.Point(342, 20)
        Me.dtSDRDate.Name = "dtSDRDate"
        Me.dtSDRDate.Size = New System.Drawing.Size(208, 21)
        Me.dtSDRDate.TabIndex = 0
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.UilstShop)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxDateRange)
        Me.grpBoxSearchCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 12)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(409, 267)
        Me.grpBoxSearchCriteria.TabIndex = 0
        Me.grpBoxSearchCriteria.TabStop = False
        Me.grpBoxSearchCriteria.Text = "Search Criteria"
        '
        'UilstShop
        '
        Me.UilstShop.AddWhichConfiguration = Utility.Utility.EnumProjectForms.[_9999]
        Me.UilstShop.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UilstShop.BackColor = System.Drawing.Color.Transparent
        Me.UilstShop.disableWhenChecked = False
        Me.UilstShop.HeadingLabelName = Nothing
        Me.UilstShop.HeadingText = "Shop Info"
        Me.UilstShop.Location = New System.Drawing.Point(12, 20)
        Me.UilstShop.Name = "UilstShop"
        Me.UilstShop.ShopOwnerID = Nothing
        Me.UilstShop.ShowAddNewButton = False
        Me.UilstShop.ShowInverse = False
        Me.UilstShop.ShowMagnifierButton = False
        Me.UilstShop.ShowNoCheck = False
        Me.UilstShop.ShowResetAllButton = False
        Me.UilstShop.ShowSelectall = False
        Me.UilstShop.Size = New System.Drawing.Size(367, 160)
        Me.UilstShop.TabIndex = 0
        Me.UilstShop.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpBoxDateRange
        '
        Me.grpBoxDateRange.Controls.Add(Me.chkALL)
        Me.grpBoxDateRange.Controls.Add(Me.dtToDate)
        Me.grpBoxDateRange.Controls.Add(Me.lblSeparator)
        Me.grpBoxDateRange.Controls.Add(Me.dtFromDate)
        Me.grpBoxDateRange.Location = New System.Drawing.Point(12, 186)
        Me.grpBoxDateRange.Name = "grpBoxDateRange"
        Me.grpBoxDateRange.Size = New System.Drawing.Size(391, 53)
        Me.grpBoxDateRange.TabIndex = 1
        Me.grpBoxDateRange.TabStop = False
        Me.grpBoxDateRange.Text = "Date Range"
        '
        'chkALL
        '
        Me.chkALL.AutoSize = True
        Me.chkALL.Location = New System.Drawing.Point(279, 24)
        Me.chkALL.Name = "chkALL"
        Me.chkALL.Size = New System.Drawing.Size(46, 17)
        Me.chkALL.TabIndex = 2
        Me.chkALL.Text = "ALL"
        Me.chkALL.UseVisualStyleBackColor = True
        '
        'dtToDate
        '
        Me.dtToDate.CustomFormat = "dd-MMM-yyyy"
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToDate.Location = New System.Drawing.Point(155, 20)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(116, 21)
        Me.dtToDate.TabIndex = 1
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(137, 24)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(12, 13)
        Me.lblSeparator.TabIndex = 2
        Me.lblSeparator.Text = "-"
        '
        'dtFromDate
        '
        Me.dtFromDate.CustomFormat = "dd-MMM-yyyy"
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(15, 20)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(116, 21)
        Me.dtFromDate.TabIndex = 0
        '
        'TabDaySummaryReport
        '
        Me.TabDaySummaryReport.Controls.Add(Me.TabPgDaySummaryReport)
        Me.TabDaySummaryReport.Location = New System.Drawing.Point(0, 3)
        Me.TabDaySummaryReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabDaySummaryReport.Name = "TabDaySummaryReport"
        Me.TabDaySummaryReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabDaySummaryReport.SelectedIndex = 0
        Me.TabDaySummaryReport.Size = New System.Drawing.Size(1028, 550)
        Me.TabDaySummaryReport.TabIndex = 0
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
        Me.Panel1.Location = New System.Drawing.Point(0, 554)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1024, 50)
        Me.Panel1.TabIndex = 19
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
        'frmPOSCashFlow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 734)
        Me.Controls.Add(Me.TabDaySummaryReport)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmPOSCashFlow"
        Me.Text = "POS Cash Flow Management"
        Me.fraSysCash.ResumeLayout(False)
        Me.fraSysCash.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgDaySummaryReport.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        Me.grpBoxDateRange.ResumeLayout(False)
        Me.grpBoxDateRange.PerformLayout()
        Me.TabDaySummaryReport.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
