Partial Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabDaySummaryReport = New System.Windows.Forms.TabControl
        Me.TabPgDaySummaryReport = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnReport = New System.Windows.Forms.Button
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtClosing = New System.Windows.Forms.TextBox
        Me.txtCashSubmitted = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPhysicalCash = New System.Windows.Forms.TextBox
        Me.txtOpeningBalance = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkSystemCash = New System.Windows.Forms.CheckBox
        Me.fraSysCash = New System.Windows.Forms.GroupBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCashDifference = New System.Windows.Forms.TextBox
        Me.txtCash = New System.Windows.Forms.TextBox
        Me.txtSystemCash = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtSDRDate = New System.Windows.Forms.DateTimePicker
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox
        Me.UilstShop = New Zenbevel.uiListControl
        Me.grpBoxDateRange = New System.Windows.Forms.GroupBox
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.lblSeparator = New System.Windows.Forms.Label
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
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
        Me.TabDaySummaryReport.SuspendLayout()
        Me.TabPgDaySummaryReport.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.fraSysCash.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        Me.grpBoxDateRange.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabDaySummaryReport
        '
        Me.TabDaySummaryReport.Controls.Add(Me.TabPgDaySummaryReport)
        Me.TabDaySummaryReport.Location = New System.Drawing.Point(2, 4)
        Me.TabDaySummaryReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabDaySummaryReport.Name = "TabDaySummaryReport"
        Me.TabDaySummaryReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabDaySummaryReport.SelectedIndex = 0
        Me.TabDaySummaryReport.Size = New System.Drawing.Size(1028, 553)
        Me.TabDaySummaryReport.TabIndex = 4
        '
        'TabPgDaySummaryReport
        '
        Me.TabPgDaySummaryReport.Controls.Add(Me.GroupBox2)
        Me.TabPgDaySummaryReport.Controls.Add(Me.GroupBox1)
        Me.TabPgDaySummaryReport.Location = New System.Drawing.Point(4, 22)
        Me.TabPgDaySummaryReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgDaySummaryReport.Name = "TabPgDaySummaryReport"
        Me.TabPgDaySummaryReport.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgDaySummaryReport.TabIndex = 0
        Me.TabPgDaySummaryReport.Text = "Daily Cash Flow"
        Me.TabPgDaySummaryReport.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnReport)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 287)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 237)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'btnReport
        '
        Me.btnReport.Location = New System.Drawing.Point(802, 214)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(185, 23)
        Me.btnReport.TabIndex = 1
        Me.btnReport.Text = "Report"
        Me.btnReport.UseVisualStyleBackColor = True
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
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 167)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlToControl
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 275)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtClosing)
        Me.GroupBox3.Controls.Add(Me.txtCashSubmitted)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtPhysicalCash)
        Me.GroupBox3.Controls.Add(Me.txtOpeningBalance)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.chkSystemCash)
        Me.GroupBox3.Controls.Add(Me.fraSysCash)
        Me.GroupBox3.Controls.Add(Me.txtMessage)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.dtSDRDate)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(421, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(566, 257)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        '
        'txtClosing
        '
        Me.txtClosing.BackColor = System.Drawing.SystemColors.Window
        Me.txtClosing.Location = New System.Drawing.Point(418, 159)
        Me.txtClosing.MaxLength = 50
        Me.txtClosing.Name = "txtClosing"
        Me.txtClosing.ReadOnly = True
        Me.txtClosing.Size = New System.Drawing.Size(117, 21)
        Me.txtClosing.TabIndex = 27
        Me.txtClosing.Tag = ""
        Me.txtClosing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCashSubmitted
        '
        Me.txtCashSubmitted.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashSubmitted.Location = New System.Drawing.Point(418, 135)
        Me.txtCashSubmitted.MaxLength = 50
        Me.txtCashSubmitted.Name = "txtCashSubmitted"
        Me.txtCashSubmitted.ReadOnly = True
        Me.txtCashSubmitted.Size = New System.Drawing.Size(117, 21)
        Me.txtCashSubmitted.TabIndex = 26
        Me.txtCashSubmitted.Tag = ""
        Me.txtCashSubmitted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(294, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Closing"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(293, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Cash Submitted"
        '
        'txtPhysicalCash
        '
        Me.txtPhysicalCash.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhysicalCash.Location = New System.Drawing.Point(129, 161)
        Me.txtPhysicalCash.MaxLength = 50
        Me.txtPhysicalCash.Name = "txtPhysicalCash"
        Me.txtPhysicalCash.ReadOnly = True
        Me.txtPhysicalCash.Size = New System.Drawing.Size(133, 21)
        Me.txtPhysicalCash.TabIndex = 23
        Me.txtPhysicalCash.Tag = ""
        Me.txtPhysicalCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOpeningBalance
        '
        Me.txtOpeningBalance.BackColor = System.Drawing.SystemColors.Window
        Me.txtOpeningBalance.Location = New System.Drawing.Point(129, 138)
        Me.txtOpeningBalance.MaxLength = 50
        Me.txtOpeningBalance.Name = "txtOpeningBalance"
        Me.txtOpeningBalance.ReadOnly = True
        Me.txtOpeningBalance.Size = New System.Drawing.Size(133, 21)
        Me.txtOpeningBalance.TabIndex = 22
        Me.txtOpeningBalance.Tag = ""
        Me.txtOpeningBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Physical Cash"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Opening Balance"
        '
        'chkSystemCash
        '
        Me.chkSystemCash.AutoSize = True
        Me.chkSystemCash.Location = New System.Drawing.Point(98, 108)
        Me.chkSystemCash.Name = "chkSystemCash"
        Me.chkSystemCash.Size = New System.Drawing.Size(137, 17)
        Me.chkSystemCash.TabIndex = 2
        Me.chkSystemCash.Text = "Show System Cash"
        Me.chkSystemCash.UseVisualStyleBackColor = True
        Me.chkSystemCash.Visible = False
        '
        'fraSysCash
        '
        Me.fraSysCash.Controls.Add(Me.Label24)
        Me.fraSysCash.Controls.Add(Me.txtCashDifference)
        Me.fraSysCash.Controls.Add(Me.txtCash)
        Me.fraSysCash.Controls.Add(Me.txtSystemCash)
        Me.fraSysCash.Controls.Add(Me.Label22)
        Me.fraSysCash.Controls.Add(Me.Label23)
        Me.fraSysCash.Location = New System.Drawing.Point(10, 193)
        Me.fraSysCash.Name = "fraSysCash"
        Me.fraSysCash.Size = New System.Drawing.Size(550, 51)
        Me.fraSysCash.TabIndex = 18
        Me.fraSysCash.TabStop = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(391, 21)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(60, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "Cash Diff"
        '
        'txtCashDifference
        '
        Me.txtCashDifference.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashDifference.Location = New System.Drawing.Point(457, 21)
        Me.txtCashDifference.MaxLength = 50
        Me.txtCashDifference.Name = "txtCashDifference"
        Me.txtCashDifference.ReadOnly = True
        Me.txtCashDifference.Size = New System.Drawing.Size(87, 21)
        Me.txtCashDifference.TabIndex = 2
        Me.txtCashDifference.Tag = ""
        Me.txtCashDifference.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCash
        '
        Me.txtCash.BackColor = System.Drawing.SystemColors.Window
        Me.txtCash.Location = New System.Drawing.Point(95, 21)
        Me.txtCash.MaxLength = 50
        Me.txtCash.Name = "txtCash"
        Me.txtCash.ReadOnly = True
        Me.txtCash.Size = New System.Drawing.Size(99, 21)
        Me.txtCash.TabIndex = 1
        Me.txtCash.Tag = ""
        Me.txtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSystemCash
        '
        Me.txtSystemCash.BackColor = System.Drawing.SystemColors.Window
        Me.txtSystemCash.Location = New System.Drawing.Point(287, 21)
        Me.txtSystemCash.MaxLength = 50
        Me.txtSystemCash.Name = "txtSystemCash"
        Me.txtSystemCash.ReadOnly = True
        Me.txtSystemCash.Size = New System.Drawing.Size(99, 21)
        Me.txtSystemCash.TabIndex = 0
        Me.txtSystemCash.Tag = ""
        Me.txtSystemCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(4, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Physical Cash"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(199, 21)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(83, 13)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "System Cash"
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(98, 53)
        Me.txtMessage.MaxLength = 50
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(437, 46)
        Me.txtMessage.TabIndex = 1
        Me.txtMessage.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Message"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "SDR Date"
        '
        'dtSDRDate
        '
        Me.dtSDRDate.CustomFormat = "dd-MMM-yyyy   hh:mm:ss"
        Me.dtSDRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtSDRDate.Location = New System.Drawing.Point(98, 29)
        Me.dtSDRDate.Name = "dtSDRDate"
        Me.dtSDRDate.Size = New System.Drawing.Size(437, 21)
        Me.dtSDRDate.TabIndex = 0
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.UilstShop)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxDateRange)
        Me.grpBoxSearchCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 12)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(409, 257)
        Me.grpBoxSearchCriteria.TabIndex = 3
        Me.grpBoxSearchCriteria.TabStop = False
        Me.grpBoxSearchCriteria.Text = "Search Criteria"
        '
        'UilstShop
        '
        Me.UilstShop.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UilstShop.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UilstShop.BackColor = System.Drawing.Color.Transparent
        Me.UilstShop.disableWhenChecked = False
        Me.UilstShop.HeadingLabelName = Nothing
        Me.UilstShop.HeadingText = "Shop Info"
        Me.UilstShop.Location = New System.Drawing.Point(26, 79)
        Me.UilstShop.Name = "UilstShop"
        Me.UilstShop.ShopOwnerID = Nothing
        Me.UilstShop.ShowAddNewButton = False
        Me.UilstShop.ShowInverse = False
        Me.UilstShop.ShowMagnifierButton = False
        Me.UilstShop.ShowNoCheck = False
        Me.UilstShop.ShowResetAllButton = False
        Me.UilstShop.ShowSelectall = False
        Me.UilstShop.Size = New System.Drawing.Size(395, 160)
        Me.UilstShop.TabIndex = 0
        Me.UilstShop.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpBoxDateRange
        '
        Me.grpBoxDateRange.Controls.Add(Me.dtToDate)
        Me.grpBoxDateRange.Controls.Add(Me.lblSeparator)
        Me.grpBoxDateRange.Controls.Add(Me.dtFromDate)
        Me.grpBoxDateRange.Location = New System.Drawing.Point(11, 21)
        Me.grpBoxDateRange.Name = "grpBoxDateRange"
        Me.grpBoxDateRange.Size = New System.Drawing.Size(391, 53)
        Me.grpBoxDateRange.TabIndex = 7
        Me.grpBoxDateRange.TabStop = False
        Me.grpBoxDateRange.Text = "Date Range"
        '
        'dtToDate
        '
        Me.dtToDate.CustomFormat = "dd-MMM-yyyy"
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToDate.Location = New System.Drawing.Point(213, 20)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(167, 21)
        Me.dtToDate.TabIndex = 1
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(188, 24)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(22, 13)
        Me.lblSeparator.TabIndex = 2
        Me.lblSeparator.Text = "---"
        '
        'dtFromDate
        '
        Me.dtFromDate.CustomFormat = "dd-MMM-yyyy"
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(15, 20)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(167, 21)
        Me.dtFromDate.TabIndex = 0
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
        Me.Panel1.TabIndex = 16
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
        'frmShopDailyPOSClosing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabDaySummaryReport)
        Me.KeyPreview = True
        Me.Name = "frmShopDailyPOSClosing"
        Me.Text = "Daily Cash Flow"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabDaySummaryReport.ResumeLayout(False)
        Me.TabPgDaySummaryReport.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.fraSysCash.ResumeLayout(False)
        Me.fraSysCash.PerformLayout()
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        Me.grpBoxDateRange.ResumeLayout(False)
        Me.grpBoxDateRange.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
