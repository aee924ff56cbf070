Partial Class frmCustomerInfo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabCustomer = New System.Windows.Forms.TabControl()
        Me.TabPgCustomerInfo = New System.Windows.Forms.TabPage()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.chkRefreshColl = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpCustomerBasicInfo = New System.Windows.Forms.GroupBox()
        Me.lblShopCode = New System.Windows.Forms.TextBox()
        Me.dtpAnniversary = New System.Windows.Forms.DateTimePicker()
        Me.txtCustomerName = New System.Windows.Forms.TextBox()
        Me.txtCustomerNo = New System.Windows.Forms.TextBox()
        Me.lblAnniversary = New System.Windows.Forms.Label()
        Me.grpCustomerRef = New System.Windows.Forms.GroupBox()
        Me.lblRefPhone = New System.Windows.Forms.Label()
        Me.txtRefPhone = New System.Windows.Forms.TextBox()
        Me.lblRefName = New System.Windows.Forms.Label()
        Me.txtRefName = New System.Windows.Forms.TextBox()
        Me.lblCustomerRefNo = New System.Windows.Forms.Label()
        Me.txtCustomerRefNo = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblExpiryDate = New System.Windows.Forms.Label()
        Me.dtpDOB = New System.Windows.Forms.DateTimePicker()
        Me.dtpExpiryDate = New System.Windows.Forms.DateTimePicker()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblDOB = New System.Windows.Forms.Label()
        Me.cboCustomerGroup = New System.Windows.Forms.ComboBox()
        Me.lblCustomerGrp = New System.Windows.Forms.Label()
        Me.cboCustomerType = New System.Windows.Forms.ComboBox()
        Me.lblCustomerType = New System.Windows.Forms.Label()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.grpCustomerContact = New System.Windows.Forms.GroupBox()
        Me.grpGenderInformation = New System.Windows.Forms.GroupBox()
        Me.lblSpouseName = New System.Windows.Forms.Label()
        Me.txtSpouseName = New System.Windows.Forms.TextBox()
        Me.cboGender = New System.Windows.Forms.ComboBox()
        Me.lblGender = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblGLAcc = New System.Windows.Forms.Label()
        Me.txtCustomerOccupation = New System.Windows.Forms.TextBox()
        Me.txtGLAccount = New Zenbevel.uiCtrlGLAccount()
        Me.lblCustomerOccuptaion = New System.Windows.Forms.Label()
        Me.ChkMailingStatus = New System.Windows.Forms.CheckBox()
        Me.grpCustomerContact1 = New System.Windows.Forms.GroupBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.cboArea = New System.Windows.Forms.ComboBox()
        Me.lblArea = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.cboCity = New System.Windows.Forms.ComboBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.grpCustomerContact2 = New System.Windows.Forms.GroupBox()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.lblPhoneOffice = New System.Windows.Forms.Label()
        Me.txtPhoneOffice = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblMobilePhone = New System.Windows.Forms.Label()
        Me.txtMobilePhone = New System.Windows.Forms.TextBox()
        Me.lblPhoneRes = New System.Windows.Forms.Label()
        Me.txtPhoneRes = New System.Windows.Forms.TextBox()
        Me.grpCustomerContact3 = New System.Windows.Forms.GroupBox()
        Me.MskCustomerNIC = New System.Windows.Forms.MaskedTextBox()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblCustomerNIC = New System.Windows.Forms.Label()
        Me.grpCreditInfo = New System.Windows.Forms.GroupBox()
        Me.grpOpeningBalance = New System.Windows.Forms.GroupBox()
        Me.lblOpeningDate = New System.Windows.Forms.Label()
        Me.dtpOpening = New System.Windows.Forms.DateTimePicker()
        Me.lblCustOpeningBalance = New System.Windows.Forms.Label()
        Me.txtCustOpeningBalance = New System.Windows.Forms.TextBox()
        Me.lblCreditLimit = New System.Windows.Forms.Label()
        Me.txtCreditLimit = New System.Windows.Forms.TextBox()
        Me.chkAllowCredit = New System.Windows.Forms.CheckBox()
        Me.grpDuplicate_Renewal = New System.Windows.Forms.GroupBox()
        Me.optRenewCard = New System.Windows.Forms.RadioButton()
        Me.optDuplicateCard = New System.Windows.Forms.RadioButton()
        Me.optNone = New System.Windows.Forms.RadioButton()
        Me.grpMembershipFeePayment = New System.Windows.Forms.GroupBox()
        Me.cboCardType = New System.Windows.Forms.ComboBox()
        Me.lblCardType = New System.Windows.Forms.Label()
        Me.optCreditPayment = New System.Windows.Forms.RadioButton()
        Me.optCashPayment = New System.Windows.Forms.RadioButton()
        Me.grpCustomerInvoice = New System.Windows.Forms.GroupBox()
        Me.lblCustomerDisc = New System.Windows.Forms.Label()
        Me.txtCustomerDisc = New System.Windows.Forms.TextBox()
        Me.lblTotalPayable = New System.Windows.Forms.Label()
        Me.txtTotalPayable = New System.Windows.Forms.TextBox()
        Me.lblShopDisc = New System.Windows.Forms.Label()
        Me.txtShopDisc = New System.Windows.Forms.TextBox()
        Me.lblMembershipFee = New System.Windows.Forms.Label()
        Me.txtMembershipFee = New System.Windows.Forms.TextBox()
        Me.TabPgCustomerView = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkOnlyShopCustomer = New System.Windows.Forms.CheckBox()
        Me.grpSeacrhCriteria = New System.Windows.Forms.GroupBox()
        Me.txtSearchCustAdd = New System.Windows.Forms.TextBox()
        Me.lblSearchCustAdd = New System.Windows.Forms.Label()
        Me.grpdates = New System.Windows.Forms.GroupBox()
        Me.chkDates = New System.Windows.Forms.CheckBox()
        Me.dtpSearchStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblSearchStartDate = New System.Windows.Forms.Label()
        Me.lblSearchEndDate = New System.Windows.Forms.Label()
        Me.dtpSearchEndDate = New System.Windows.Forms.DateTimePicker()
        Me.txtSearchSpouseName = New System.Windows.Forms.TextBox()
        Me.lblSearchSpouseName = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtSearchMobilePhone = New System.Windows.Forms.TextBox()
        Me.lblSearchMobile = New System.Windows.Forms.Label()
        Me.txtSearchPhoneOff = New System.Windows.Forms.TextBox()
        Me.lblSeacrhPhoneOff = New System.Windows.Forms.Label()
        Me.txtSearchPhoneRes = New System.Windows.Forms.TextBox()
        Me.lblSearchPhoneRes = New System.Windows.Forms.Label()
        Me.txtSearchCustomerName = New System.Windows.Forms.TextBox()
        Me.lblCustomerSearchName = New System.Windows.Forms.Label()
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
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.UiCtrlCustomerCode1 = New Zenbevel.uiCtrlCustomerCode()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TabCustomer.SuspendLayout()
        Me.TabPgCustomerInfo.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.grpCustomerBasicInfo.SuspendLayout()
        Me.grpCustomerRef.SuspendLayout()
        Me.grpCustomerContact.SuspendLayout()
        Me.grpGenderInformation.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpCustomerContact1.SuspendLayout()
        Me.grpCustomerContact2.SuspendLayout()
        Me.grpCustomerContact3.SuspendLayout()
        Me.grpCreditInfo.SuspendLayout()
        Me.grpOpeningBalance.SuspendLayout()
        Me.grpDuplicate_Renewal.SuspendLayout()
        Me.grpMembershipFeePayment.SuspendLayout()
        Me.grpCustomerInvoice.SuspendLayout()
        Me.TabPgCustomerView.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.grpSeacrhCriteria.SuspendLayout()
        Me.grpdates.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCustomer
        '
        Me.TabCustomer.Controls.Add(Me.TabPgCustomerInfo)
        Me.TabCustomer.Controls.Add(Me.TabPgCustomerView)
        Me.TabCustomer.Location = New System.Drawing.Point(3, 1)
        Me.TabCustomer.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCustomer.Name = "TabCustomer"
        Me.TabCustomer.Padding = New System.Drawing.Point(0, 0)
        Me.TabCustomer.SelectedIndex = 0
        Me.TabCustomer.Size = New System.Drawing.Size(1022, 558)
        Me.TabCustomer.TabIndex = 0
        Me.TabCustomer.TabStop = False
        '
        'TabPgCustomerInfo
        '
        Me.TabPgCustomerInfo.Controls.Add(Me.grpMain)
        Me.TabPgCustomerInfo.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerInfo.Name = "TabPgCustomerInfo"
        Me.TabPgCustomerInfo.Size = New System.Drawing.Size(1014, 532)
        Me.TabPgCustomerInfo.TabIndex = 0
        Me.TabPgCustomerInfo.Text = "Customer Info"
        Me.TabPgCustomerInfo.UseVisualStyleBackColor = True
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.chkRefreshColl)
        Me.grpMain.Controls.Add(Me.FlowLayoutPanel1)
        Me.grpMain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMain.Location = New System.Drawing.Point(5, 1)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(1013, 528)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        '
        'chkRefreshColl
        '
        Me.chkRefreshColl.AutoSize = True
        Me.chkRefreshColl.Checked = True
        Me.chkRefreshColl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRefreshColl.Location = New System.Drawing.Point(915, 4)
        Me.chkRefreshColl.Name = "chkRefreshColl"
        Me.chkRefreshColl.Size = New System.Drawing.Size(63, 17)
        Me.chkRefreshColl.TabIndex = 6
        Me.chkRefreshColl.Text = "Refresh"
        Me.chkRefreshColl.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.grpCustomerBasicInfo)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpCustomerContact)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpCreditInfo)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpDuplicate_Renewal)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpMembershipFeePayment)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpCustomerInvoice)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1010, 510)
        Me.FlowLayoutPanel1.TabIndex = 10
        '
        'grpCustomerBasicInfo
        '
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblShopCode)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpAnniversary)
        Me.grpCustomerBasicInfo.Controls.Add(Me.txtCustomerName)
        Me.grpCustomerBasicInfo.Controls.Add(Me.txtCustomerNo)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblAnniversary)
        Me.grpCustomerBasicInfo.Controls.Add(Me.grpCustomerRef)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblStatus)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpStartDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.txtStatus)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblExpiryDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpDOB)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpExpiryDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblStartDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblDOB)
        Me.grpCustomerBasicInfo.Controls.Add(Me.cboCustomerGroup)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblCustomerGrp)
        Me.grpCustomerBasicInfo.Controls.Add(Me.cboCustomerType)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblCustomerType)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblCustomer)
        Me.grpCustomerBasicInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerBasicInfo.Location = New System.Drawing.Point(3, 3)
        Me.grpCustomerBasicInfo.Name = "grpCustomerBasicInfo"
        Me.grpCustomerBasicInfo.Size = New System.Drawing.Size(1001, 101)
        Me.grpCustomerBasicInfo.TabIndex = 0
        Me.grpCustomerBasicInfo.TabStop = False
        Me.grpCustomerBasicInfo.Text = "Customer Info"
        '
        'lblShopCode
        '
        Me.lblShopCode.Location = New System.Drawing.Point(94, 15)
        Me.lblShopCode.MaxLength = 15
        Me.lblShopCode.Name = "lblShopCode"
        Me.lblShopCode.ReadOnly = True
        Me.lblShopCode.Size = New System.Drawing.Size(41, 20)
        Me.lblShopCode.TabIndex = 1
        Me.lblShopCode.TabStop = False
        Me.lblShopCode.Tag = "IsRequired"
        '
        'dtpAnniversary
        '
        Me.dtpAnniversary.CustomFormat = "dd/MM/yyyy"
        Me.dtpAnniversary.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAnniversary.Location = New System.Drawing.Point(298, 68)
        Me.dtpAnniversary.Name = "dtpAnniversary"
        Me.dtpAnniversary.ShowCheckBox = True
        Me.dtpAnniversary.Size = New System.Drawing.Size(103, 20)
        Me.dtpAnniversary.TabIndex = 11
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(236, 15)
        Me.txtCustomerName.MaxLength = 250
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(497, 20)
        Me.txtCustomerName.TabIndex = 3
        Me.txtCustomerName.Tag = "IsRequired"
        '
        'txtCustomerNo
        '
        Me.txtCustomerNo.Location = New System.Drawing.Point(141, 15)
        Me.txtCustomerNo.MaxLength = 15
        Me.txtCustomerNo.Name = "txtCustomerNo"
        Me.txtCustomerNo.Size = New System.Drawing.Size(74, 20)
        Me.txtCustomerNo.TabIndex = 2
        Me.txtCustomerNo.TabStop = False
        Me.txtCustomerNo.Tag = "IsRequired"
        '
        'lblAnniversary
        '
        Me.lblAnniversary.Location = New System.Drawing.Point(233, 71)
        Me.lblAnniversary.Name = "lblAnniversary"
        Me.lblAnniversary.Size = New System.Drawing.Size(75, 15)
        Me.lblAnniversary.TabIndex = 10
        Me.lblAnniversary.Text = "Anniversary"
        '
        'grpCustomerRef
        '
        Me.grpCustomerRef.Controls.Add(Me.lblRefPhone)
        Me.grpCustomerRef.Controls.Add(Me.txtRefPhone)
        Me.grpCustomerRef.Controls.Add(Me.lblRefName)
        Me.grpCustomerRef.Controls.Add(Me.txtRefName)
        Me.grpCustomerRef.Controls.Add(Me.lblCustomerRefNo)
        Me.grpCustomerRef.Controls.Add(Me.txtCustomerRefNo)
        Me.grpCustomerRef.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerRef.Location = New System.Drawing.Point(739, 7)
        Me.grpCustomerRef.Name = "grpCustomerRef"
        Me.grpCustomerRef.Size = New System.Drawing.Size(255, 90)
        Me.grpCustomerRef.TabIndex = 17
        Me.grpCustomerRef.TabStop = False
        Me.grpCustomerRef.Text = "Customer Reference"
        '
        'lblRefPhone
        '
        Me.lblRefPhone.Location = New System.Drawing.Point(7, 70)
        Me.lblRefPhone.Name = "lblRefPhone"
        Me.lblRefPhone.Size = New System.Drawing.Size(101, 17)
        Me.lblRefPhone.TabIndex = 4
        Me.lblRefPhone.Text = "Phone"
        '
        'txtRefPhone
        '
        Me.txtRefPhone.Location = New System.Drawing.Point(114, 67)
        Me.txtRefPhone.MaxLength = 15
        Me.txtRefPhone.Name = "txtRefPhone"
        Me.txtRefPhone.ReadOnly = True
        Me.txtRefPhone.Size = New System.Drawing.Size(136, 20)
        Me.txtRefPhone.TabIndex = 5
        Me.txtRefPhone.TabStop = False
        Me.txtRefPhone.Tag = ""
        '
        'lblRefName
        '
        Me.lblRefName.Location = New System.Drawing.Point(7, 44)
        Me.lblRefName.Name = "lblRefName"
        Me.lblRefName.Size = New System.Drawing.Size(101, 17)
        Me.lblRefName.TabIndex = 2
        Me.lblRefName.Text = "Name"
        '
        'txtRefName
        '
        Me.txtRefName.Location = New System.Drawing.Point(114, 41)
        Me.txtRefName.MaxLength = 15
        Me.txtRefName.Name = "txtRefName"
        Me.txtRefName.ReadOnly = True
        Me.txtRefName.Size = New System.Drawing.Size(136, 20)
        Me.txtRefName.TabIndex = 3
        Me.txtRefName.TabStop = False
        Me.txtRefName.Tag = ""
        '
        'lblCustomerRefNo
        '
        Me.lblCustomerRefNo.Location = New System.Drawing.Point(7, 18)
        Me.lblCustomerRefNo.Name = "lblCustomerRefNo"
        Me.lblCustomerRefNo.Size = New System.Drawing.Size(101, 17)
        Me.lblCustomerRefNo.TabIndex = 0
        Me.lblCustomerRefNo.Text = "Customer Ref No"
        '
        'txtCustomerRefNo
        '
        Me.txtCustomerRefNo.Location = New System.Drawing.Point(114, 15)
        Me.txtCustomerRefNo.MaxLength = 15
        Me.txtCustomerRefNo.Name = "txtCustomerRefNo"
        Me.txtCustomerRefNo.Size = New System.Drawing.Size(136, 20)
        Me.txtCustomerRefNo.TabIndex = 1
        Me.txtCustomerRefNo.Tag = ""
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(588, 44)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(44, 15)
        Me.lblStatus.TabIndex = 16
        Me.lblStatus.Text = "Status"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(298, 40)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpStartDate.TabIndex = 15
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(633, 41)
        Me.txtStatus.MaxLength = 25
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(100, 20)
        Me.txtStatus.TabIndex = 17
        Me.txtStatus.TabStop = False
        Me.txtStatus.Tag = ""
        '
        'lblExpiryDate
        '
        Me.lblExpiryDate.Location = New System.Drawing.Point(413, 43)
        Me.lblExpiryDate.Name = "lblExpiryDate"
        Me.lblExpiryDate.Size = New System.Drawing.Size(71, 17)
        Me.lblExpiryDate.TabIndex = 12
        Me.lblExpiryDate.Text = "Expiry Date"
        '
        'dtpDOB
        '
        Me.dtpDOB.CustomFormat = "dd/MM/yyyy"
        Me.dtpDOB.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDOB.Location = New System.Drawing.Point(485, 66)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.ShowCheckBox = True
        Me.dtpDOB.Size = New System.Drawing.Size(103, 20)
        Me.dtpDOB.TabIndex = 9
        '
        'dtpExpiryDate
        '
        Me.dtpExpiryDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpExpiryDate.Enabled = False
        Me.dtpExpiryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpExpiryDate.Location = New System.Drawing.Point(485, 41)
        Me.dtpExpiryDate.Name = "dtpExpiryDate"
        Me.dtpExpiryDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpExpiryDate.TabIndex = 13
        '
        'lblStartDate
        '
        Me.lblStartDate.Location = New System.Drawing.Point(232, 42)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(66, 17)
        Me.lblStartDate.TabIndex = 14
        Me.lblStartDate.Text = "Start Date"
        '
        'lblDOB
        '
        Me.lblDOB.Location = New System.Drawing.Point(413, 69)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(77, 17)
        Me.lblDOB.TabIndex = 8
        Me.lblDOB.Text = "DOB"
        '
        'cboCustomerGroup
        '
        Me.cboCustomerGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomerGroup.FormattingEnabled = True
        Me.cboCustomerGroup.Location = New System.Drawing.Point(94, 68)
        Me.cboCustomerGroup.Name = "cboCustomerGroup"
        Me.cboCustomerGroup.Size = New System.Drawing.Size(121, 21)
        Me.cboCustomerGroup.TabIndex = 7
        Me.cboCustomerGroup.Tag = "IsRequired"
        '
        'lblCustomerGrp
        '
        Me.lblCustomerGrp.Location = New System.Drawing.Point(6, 71)
        Me.lblCustomerGrp.Name = "lblCustomerGrp"
        Me.lblCustomerGrp.Size = New System.Drawing.Size(92, 15)
        Me.lblCustomerGrp.TabIndex = 6
        Me.lblCustomerGrp.Text = "Customer Group"
        '
        'cboCustomerType
        '
        Me.cboCustomerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomerType.FormattingEnabled = True
        Me.cboCustomerType.Location = New System.Drawing.Point(93, 41)
        Me.cboCustomerType.Name = "cboCustomerType"
        Me.cboCustomerType.Size = New System.Drawing.Size(122, 21)
        Me.cboCustomerType.TabIndex = 5
        Me.cboCustomerType.Tag = "IsRequired"
        '
        'lblCustomerType
        '
        Me.lblCustomerType.Location = New System.Drawing.Point(6, 44)
        Me.lblCustomerType.Name = "lblCustomerType"
        Me.lblCustomerType.Size = New System.Drawing.Size(92, 15)
        Me.lblCustomerType.TabIndex = 4
        Me.lblCustomerType.Text = "Customer Type"
        '
        'lblCustomer
        '
        Me.lblCustomer.Location = New System.Drawing.Point(6, 18)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(92, 15)
        Me.lblCustomer.TabIndex = 0
        Me.lblCustomer.Text = "Customer"
        '
        'grpCustomerContact
        '
        Me.grpCustomerContact.Controls.Add(Me.grpGenderInformation)
        Me.grpCustomerContact.Controls.Add(Me.GroupBox1)
        Me.grpCustomerContact.Controls.Add(Me.grpCustomerContact1)
        Me.grpCustomerContact.Controls.Add(Me.grpCustomerContact2)
        Me.grpCustomerContact.Controls.Add(Me.grpCustomerContact3)
        Me.grpCustomerContact.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact.Location = New System.Drawing.Point(3, 110)
        Me.grpCustomerContact.Name = "grpCustomerContact"
        Me.grpCustomerContact.Size = New System.Drawing.Size(1001, 183)
        Me.grpCustomerContact.TabIndex = 1
        Me.grpCustomerContact.TabStop = False
        Me.grpCustomerContact.Text = "Customer Contact"
        '
        'grpGenderInformation
        '
        Me.grpGenderInformation.Controls.Add(Me.lblSpouseName)
        Me.grpGenderInformation.Controls.Add(Me.txtSpouseName)
        Me.grpGenderInformation.Controls.Add(Me.cboGender)
        Me.grpGenderInformation.Controls.Add(Me.lblGender)
        Me.grpGenderInformation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpGenderInformation.Location = New System.Drawing.Point(256, 115)
        Me.grpGenderInformation.Name = "grpGenderInformation"
        Me.grpGenderInformation.Size = New System.Drawing.Size(242, 65)
        Me.grpGenderInformation.TabIndex = 4
        Me.grpGenderInformation.TabStop = False
        '
        'lblSpouseName
        '
        Me.lblSpouseName.Location = New System.Drawing.Point(6, 41)
        Me.lblSpouseName.Name = "lblSpouseName"
        Me.lblSpouseName.Size = New System.Drawing.Size(75, 15)
        Me.lblSpouseName.TabIndex = 6
        Me.lblSpouseName.Text = "Spouse Name"
        '
        'txtSpouseName
        '
        Me.txtSpouseName.Location = New System.Drawing.Point(81, 40)
        Me.txtSpouseName.MaxLength = 50
        Me.txtSpouseName.Name = "txtSpouseName"
        Me.txtSpouseName.Size = New System.Drawing.Size(146, 20)
        Me.txtSpouseName.TabIndex = 7
        Me.txtSpouseName.Tag = ""
        '
        'cboGender
        '
        Me.cboGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGender.FormattingEnabled = True
        Me.cboGender.Location = New System.Drawing.Point(81, 14)
        Me.cboGender.Name = "cboGender"
        Me.cboGender.Size = New System.Drawing.Size(147, 21)
        Me.cboGender.TabIndex = 5
        Me.cboGender.Tag = ""
        '
        'lblGender
        '
        Me.lblGender.Location = New System.Drawing.Point(11, 16)
        Me.lblGender.Name = "lblGender"
        Me.lblGender.Size = New System.Drawing.Size(70, 15)
        Me.lblGender.TabIndex = 4
        Me.lblGender.Text = "Gender"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.lblGLAcc)
        Me.GroupBox1.Controls.Add(Me.txtCustomerOccupation)
        Me.GroupBox1.Controls.Add(Me.txtGLAccount)
        Me.GroupBox1.Controls.Add(Me.lblCustomerOccuptaion)
        Me.GroupBox1.Controls.Add(Me.ChkMailingStatus)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(504, 115)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(491, 65)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(242, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(0, 13)
        Me.Label15.TabIndex = 5
        '
        'lblGLAcc
        '
        Me.lblGLAcc.Location = New System.Drawing.Point(6, 39)
        Me.lblGLAcc.Name = "lblGLAcc"
        Me.lblGLAcc.Size = New System.Drawing.Size(70, 15)
        Me.lblGLAcc.TabIndex = 3
        Me.lblGLAcc.Text = "GL Account"
        '
        'txtCustomerOccupation
        '
        Me.txtCustomerOccupation.Location = New System.Drawing.Point(85, 10)
        Me.txtCustomerOccupation.MaxLength = 50
        Me.txtCustomerOccupation.Name = "txtCustomerOccupation"
        Me.txtCustomerOccupation.Size = New System.Drawing.Size(154, 20)
        Me.txtCustomerOccupation.TabIndex = 1
        Me.txtCustomerOccupation.Tag = ""
        '
        'txtGLAccount
        '
        Me.txtGLAccount.AccountNameLabel = Nothing
        Me.txtGLAccount.GLAccountID = 0
        Me.txtGLAccount.Location = New System.Drawing.Point(85, 36)
        Me.txtGLAccount.Name = "txtGLAccount"
        Me.txtGLAccount.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLAccount.Size = New System.Drawing.Size(154, 20)
        Me.txtGLAccount.TabIndex = 4
        Me.txtGLAccount.Tag = "IsRequired"
        '
        'lblCustomerOccuptaion
        '
        Me.lblCustomerOccuptaion.Location = New System.Drawing.Point(6, 16)
        Me.lblCustomerOccuptaion.Name = "lblCustomerOccuptaion"
        Me.lblCustomerOccuptaion.Size = New System.Drawing.Size(72, 18)
        Me.lblCustomerOccuptaion.TabIndex = 0
        Me.lblCustomerOccuptaion.Text = " Occupation"
        '
        'ChkMailingStatus
        '
        Me.ChkMailingStatus.AutoSize = True
        Me.ChkMailingStatus.Location = New System.Drawing.Point(276, 12)
        Me.ChkMailingStatus.Name = "ChkMailingStatus"
        Me.ChkMailingStatus.Size = New System.Drawing.Size(92, 17)
        Me.ChkMailingStatus.TabIndex = 2
        Me.ChkMailingStatus.Text = "Mailing Status"
        Me.ChkMailingStatus.UseVisualStyleBackColor = True
        '
        'grpCustomerContact1
        '
        Me.grpCustomerContact1.Controls.Add(Me.lblComments)
        Me.grpCustomerContact1.Controls.Add(Me.txtComments)
        Me.grpCustomerContact1.Controls.Add(Me.cboArea)
        Me.grpCustomerContact1.Controls.Add(Me.lblArea)
        Me.grpCustomerContact1.Controls.Add(Me.lblAddress)
        Me.grpCustomerContact1.Controls.Add(Me.txtAddress)
        Me.grpCustomerContact1.Controls.Add(Me.cboCity)
        Me.grpCustomerContact1.Controls.Add(Me.lblCity)
        Me.grpCustomerContact1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact1.Location = New System.Drawing.Point(5, 11)
        Me.grpCustomerContact1.Name = "grpCustomerContact1"
        Me.grpCustomerContact1.Size = New System.Drawing.Size(494, 104)
        Me.grpCustomerContact1.TabIndex = 0
        Me.grpCustomerContact1.TabStop = False
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(256, 41)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(59, 21)
        Me.lblComments.TabIndex = 6
        Me.lblComments.Text = "Comments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(342, 41)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(146, 54)
        Me.txtComments.TabIndex = 7
        Me.txtComments.Tag = ""
        '
        'cboArea
        '
        Me.cboArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArea.FormattingEnabled = True
        Me.cboArea.Location = New System.Drawing.Point(342, 14)
        Me.cboArea.Name = "cboArea"
        Me.cboArea.Size = New System.Drawing.Size(146, 21)
        Me.cboArea.TabIndex = 3
        Me.cboArea.Tag = ""
        '
        'lblArea
        '
        Me.lblArea.Location = New System.Drawing.Point(256, 18)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(68, 15)
        Me.lblArea.TabIndex = 2
        Me.lblArea.Text = "Area"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(6, 41)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(84, 21)
        Me.lblAddress.TabIndex = 4
        Me.lblAddress.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(96, 41)
        Me.txtAddress.MaxLength = 250
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(141, 54)
        Me.txtAddress.TabIndex = 5
        Me.txtAddress.Tag = ""
        '
        'cboCity
        '
        Me.cboCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCity.FormattingEnabled = True
        Me.cboCity.Location = New System.Drawing.Point(96, 14)
        Me.cboCity.Name = "cboCity"
        Me.cboCity.Size = New System.Drawing.Size(141, 21)
        Me.cboCity.TabIndex = 1
        Me.cboCity.Tag = ""
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(6, 18)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(84, 15)
        Me.lblCity.TabIndex = 0
        Me.lblCity.Text = "City"
        '
        'grpCustomerContact2
        '
        Me.grpCustomerContact2.Controls.Add(Me.lblFax)
        Me.grpCustomerContact2.Controls.Add(Me.txtFax)
        Me.grpCustomerContact2.Controls.Add(Me.lblPhoneOffice)
        Me.grpCustomerContact2.Controls.Add(Me.txtPhoneOffice)
        Me.grpCustomerContact2.Controls.Add(Me.lblEmail)
        Me.grpCustomerContact2.Controls.Add(Me.txtEmail)
        Me.grpCustomerContact2.Controls.Add(Me.lblMobilePhone)
        Me.grpCustomerContact2.Controls.Add(Me.txtMobilePhone)
        Me.grpCustomerContact2.Controls.Add(Me.lblPhoneRes)
        Me.grpCustomerContact2.Controls.Add(Me.txtPhoneRes)
        Me.grpCustomerContact2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact2.Location = New System.Drawing.Point(505, 10)
        Me.grpCustomerContact2.Name = "grpCustomerContact2"
        Me.grpCustomerContact2.Size = New System.Drawing.Size(489, 105)
        Me.grpCustomerContact2.TabIndex = 1
        Me.grpCustomerContact2.TabStop = False
        '
        'lblFax
        '
        Me.lblFax.Location = New System.Drawing.Point(242, 44)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(74, 15)
        Me.lblFax.TabIndex = 6
        Me.lblFax.Text = "Fax"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(322, 41)
        Me.txtFax.MaxLength = 25
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(150, 20)
        Me.txtFax.TabIndex = 7
        Me.txtFax.Tag = ""
        '
        'lblPhoneOffice
        '
        Me.lblPhoneOffice.Location = New System.Drawing.Point(242, 16)
        Me.lblPhoneOffice.Name = "lblPhoneOffice"
        Me.lblPhoneOffice.Size = New System.Drawing.Size(74, 15)
        Me.lblPhoneOffice.TabIndex = 2
        Me.lblPhoneOffice.Text = "Phone Office"
        '
        'txtPhoneOffice
        '
        Me.txtPhoneOffice.Location = New System.Drawing.Point(322, 13)
        Me.txtPhoneOffice.MaxLength = 25
        Me.txtPhoneOffice.Name = "txtPhoneOffice"
        Me.txtPhoneOffice.Size = New System.Drawing.Size(150, 20)
        Me.txtPhoneOffice.TabIndex = 3
        Me.txtPhoneOffice.Tag = ""
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(6, 72)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(75, 15)
        Me.lblEmail.TabIndex = 8
        Me.lblEmail.Text = "Email"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(84, 69)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(388, 20)
        Me.txtEmail.TabIndex = 9
        Me.txtEmail.Tag = ""
        '
        'lblMobilePhone
        '
        Me.lblMobilePhone.Location = New System.Drawing.Point(6, 44)
        Me.lblMobilePhone.Name = "lblMobilePhone"
        Me.lblMobilePhone.Size = New System.Drawing.Size(75, 15)
        Me.lblMobilePhone.TabIndex = 4
        Me.lblMobilePhone.Text = "Mobile Phone"
        '
        'txtMobilePhone
        '
        Me.txtMobilePhone.Location = New System.Drawing.Point(84, 41)
        Me.txtMobilePhone.MaxLength = 25
        Me.txtMobilePhone.Name = "txtMobilePhone"
        Me.txtMobilePhone.Size = New System.Drawing.Size(138, 20)
        Me.txtMobilePhone.TabIndex = 5
        Me.txtMobilePhone.Tag = ""
        '
        'lblPhoneRes
        '
        Me.lblPhoneRes.Location = New System.Drawing.Point(6, 16)
        Me.lblPhoneRes.Name = "lblPhoneRes"
        Me.lblPhoneRes.Size = New System.Drawing.Size(75, 15)
        Me.lblPhoneRes.TabIndex = 0
        Me.lblPhoneRes.Text = "Phone Res"
        '
        'txtPhoneRes
        '
        Me.txtPhoneRes.Location = New System.Drawing.Point(84, 13)
        Me.txtPhoneRes.MaxLength = 25
        Me.txtPhoneRes.Name = "txtPhoneRes"
        Me.txtPhoneRes.Size = New System.Drawing.Size(138, 20)
        Me.txtPhoneRes.TabIndex = 1
        Me.txtPhoneRes.Tag = ""
        '
        'grpCustomerContact3
        '
        Me.grpCustomerContact3.Controls.Add(Me.MskCustomerNIC)
        Me.grpCustomerContact3.Controls.Add(Me.dtpEndDate)
        Me.grpCustomerContact3.Controls.Add(Me.lblEndDate)
        Me.grpCustomerContact3.Controls.Add(Me.lblCustomerNIC)
        Me.grpCustomerContact3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact3.Location = New System.Drawing.Point(5, 115)
        Me.grpCustomerContact3.Name = "grpCustomerContact3"
        Me.grpCustomerContact3.Size = New System.Drawing.Size(246, 65)
        Me.grpCustomerContact3.TabIndex = 2
        Me.grpCustomerContact3.TabStop = False
        '
        'MskCustomerNIC
        '
        Me.MskCustomerNIC.Location = New System.Drawing.Point(96, 40)
        Me.MskCustomerNIC.Mask = "#####-#######-#"
        Me.MskCustomerNIC.Name = "MskCustomerNIC"
        Me.MskCustomerNIC.Size = New System.Drawing.Size(140, 20)
        Me.MskCustomerNIC.TabIndex = 7
        '
        'dtpEndDate
        '
        Me.dtpEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndDate.Location = New System.Drawing.Point(96, 14)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.ShowCheckBox = True
        Me.dtpEndDate.Size = New System.Drawing.Size(141, 20)
        Me.dtpEndDate.TabIndex = 5
        '
        'lblEndDate
        '
        Me.lblEndDate.Location = New System.Drawing.Point(6, 17)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(75, 15)
        Me.lblEndDate.TabIndex = 4
        Me.lblEndDate.Text = "End Date"
        '
        'lblCustomerNIC
        '
        Me.lblCustomerNIC.Location = New System.Drawing.Point(6, 43)
        Me.lblCustomerNIC.Name = "lblCustomerNIC"
        Me.lblCustomerNIC.Size = New System.Drawing.Size(84, 15)
        Me.lblCustomerNIC.TabIndex = 6
        Me.lblCustomerNIC.Text = "Customer N.I.C"
        '
        'grpCreditInfo
        '
        Me.grpCreditInfo.Controls.Add(Me.grpOpeningBalance)
        Me.grpCreditInfo.Controls.Add(Me.lblCreditLimit)
        Me.grpCreditInfo.Controls.Add(Me.txtCreditLimit)
        Me.grpCreditInfo.Controls.Add(Me.chkAllowCredit)
        Me.grpCreditInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCreditInfo.Location = New System.Drawing.Point(3, 299)
        Me.grpCreditInfo.Name = "grpCreditInfo"
        Me.grpCreditInfo.Size = New System.Drawing.Size(251, 116)
        Me.grpCreditInfo.TabIndex = 2
        Me.grpCreditInfo.TabStop = False
        Me.grpCreditInfo.Text = "Credit Info"
        '
        'grpOpeningBalance
        '
        Me.grpOpeningBalance.Controls.Add(Me.lblOpeningDate)
        Me.grpOpeningBalance.Controls.Add(Me.dtpOpening)
        Me.grpOpeningBalance.Controls.Add(Me.lblCustOpeningBalance)
        Me.grpOpeningBalance.Controls.Add(Me.txtCustOpeningBalance)
        Me.grpOpeningBalance.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOpeningBalance.Location = New System.Drawing.Point(5, 42)
        Me.grpOpeningBalance.Name = "grpOpeningBalance"
        Me.grpOpeningBalance.Size = New System.Drawing.Size(242, 65)
        Me.grpOpeningBalance.TabIndex = 3
        Me.grpOpeningBalance.TabStop = False
        Me.grpOpeningBalance.Text = "Opening Balance"
        '
        'lblOpeningDate
        '
        Me.lblOpeningDate.Location = New System.Drawing.Point(6, 42)
        Me.lblOpeningDate.Name = "lblOpeningDate"
        Me.lblOpeningDate.Size = New System.Drawing.Size(75, 17)
        Me.lblOpeningDate.TabIndex = 2
        Me.lblOpeningDate.Text = "Opening Date"
        '
        'dtpOpening
        '
        Me.dtpOpening.CustomFormat = "dd/MM/yyyy"
        Me.dtpOpening.Enabled = False
        Me.dtpOpening.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOpening.Location = New System.Drawing.Point(100, 40)
        Me.dtpOpening.Name = "dtpOpening"
        Me.dtpOpening.Size = New System.Drawing.Size(136, 20)
        Me.dtpOpening.TabIndex = 3
        Me.dtpOpening.Tag = "IsRequired"
        '
        'lblCustOpeningBalance
        '
        Me.lblCustOpeningBalance.Location = New System.Drawing.Point(6, 18)
        Me.lblCustOpeningBalance.Name = "lblCustOpeningBalance"
        Me.lblCustOpeningBalance.Size = New System.Drawing.Size(93, 15)
        Me.lblCustOpeningBalance.TabIndex = 0
        Me.lblCustOpeningBalance.Text = "Opening Balance"
        '
        'txtCustOpeningBalance
        '
        Me.txtCustOpeningBalance.Enabled = False
        Me.txtCustOpeningBalance.Location = New System.Drawing.Point(100, 15)
        Me.txtCustOpeningBalance.MaxLength = 15
        Me.txtCustOpeningBalance.Name = "txtCustOpeningBalance"
        Me.txtCustOpeningBalance.Size = New System.Drawing.Size(136, 20)
        Me.txtCustOpeningBalance.TabIndex = 1
        Me.txtCustOpeningBalance.Tag = "IsRequired"
        '
        'lblCreditLimit
        '
        Me.lblCreditLimit.Location = New System.Drawing.Point(98, 19)
        Me.lblCreditLimit.Name = "lblCreditLimit"
        Me.lblCreditLimit.Size = New System.Drawing.Size(59, 15)
        Me.lblCreditLimit.TabIndex = 1
        Me.lblCreditLimit.Text = "Credit Limit"
        '
        'txtCreditLimit
        '
        Me.txtCreditLimit.Enabled = False
        Me.txtCreditLimit.Location = New System.Drawing.Point(158, 16)
        Me.txtCreditLimit.MaxLength = 15
        Me.txtCreditLimit.Name = "txtCreditLimit"
        Me.txtCreditLimit.Size = New System.Drawing.Size(84, 20)
        Me.txtCreditLimit.TabIndex = 2
        Me.txtCreditLimit.Tag = ""
        '
        'chkAllowCredit
        '
        Me.chkAllowCredit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowCredit.Location = New System.Drawing.Point(8, 18)
        Me.chkAllowCredit.Name = "chkAllowCredit"
        Me.chkAllowCredit.Size = New System.Drawing.Size(81, 17)
        Me.chkAllowCredit.TabIndex = 0
        Me.chkAllowCredit.Text = "Allow Credit"
        Me.chkAllowCredit.UseVisualStyleBackColor = True
        '
        'grpDuplicate_Renewal
        '
        Me.grpDuplicate_Renewal.Controls.Add(Me.optRenewCard)
        Me.grpDuplicate_Renewal.Controls.Add(Me.optDuplicateCard)
        Me.grpDuplicate_Renewal.Controls.Add(Me.optNone)
        Me.grpDuplicate_Renewal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDuplicate_Renewal.Location = New System.Drawing.Point(260, 299)
        Me.grpDuplicate_Renewal.Name = "grpDuplicate_Renewal"
        Me.grpDuplicate_Renewal.Size = New System.Drawing.Size(159, 116)
        Me.grpDuplicate_Renewal.TabIndex = 3
        Me.grpDuplicate_Renewal.TabStop = False
        Me.grpDuplicate_Renewal.Text = "Duplication / Renewal"
        '
        'optRenewCard
        '
        Me.optRenewCard.AutoSize = True
        Me.optRenewCard.Location = New System.Drawing.Point(17, 77)
        Me.optRenewCard.Name = "optRenewCard"
        Me.optRenewCard.Size = New System.Drawing.Size(84, 17)
        Me.optRenewCard.TabIndex = 2
        Me.optRenewCard.TabStop = True
        Me.optRenewCard.Text = "Renew Card"
        Me.optRenewCard.UseVisualStyleBackColor = True
        '
        'optDuplicateCard
        '
        Me.optDuplicateCard.AutoSize = True
        Me.optDuplicateCard.Location = New System.Drawing.Point(17, 52)
        Me.optDuplicateCard.Name = "optDuplicateCard"
        Me.optDuplicateCard.Size = New System.Drawing.Size(95, 17)
        Me.optDuplicateCard.TabIndex = 1
        Me.optDuplicateCard.TabStop = True
        Me.optDuplicateCard.Text = "Duplicate Card"
        Me.optDuplicateCard.UseVisualStyleBackColor = True
        '
        'optNone
        '
        Me.optNone.AutoSize = True
        Me.optNone.Location = New System.Drawing.Point(18, 27)
        Me.optNone.Name = "optNone"
        Me.optNone.Size = New System.Drawing.Size(51, 17)
        Me.optNone.TabIndex = 0
        Me.optNone.TabStop = True
        Me.optNone.Text = "None"
        Me.optNone.UseVisualStyleBackColor = True
        '
        'grpMembershipFeePayment
        '
        Me.grpMembershipFeePayment.Controls.Add(Me.cboCardType)
        Me.grpMembershipFeePayment.Controls.Add(Me.lblCardType)
        Me.grpMembershipFeePayment.Controls.Add(Me.optCreditPayment)
        Me.grpMembershipFeePayment.Controls.Add(Me.optCashPayment)
        Me.grpMembershipFeePayment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMembershipFeePayment.Location = New System.Drawing.Point(425, 299)
        Me.grpMembershipFeePayment.Name = "grpMembershipFeePayment"
        Me.grpMembershipFeePayment.Size = New System.Drawing.Size(263, 116)
        Me.grpMembershipFeePayment.TabIndex = 4
        Me.grpMembershipFeePayment.TabStop = False
        Me.grpMembershipFeePayment.Text = "Membership Fee Payment"
        '
        'cboCardType
        '
        Me.cboCardType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCardType.FormattingEnabled = True
        Me.cboCardType.Location = New System.Drawing.Point(108, 76)
        Me.cboCardType.Name = "cboCardType"
        Me.cboCardType.Size = New System.Drawing.Size(149, 21)
        Me.cboCardType.TabIndex = 3
        Me.cboCardType.Tag = ""
        '
        'lblCardType
        '
        Me.lblCardType.Location = New System.Drawing.Point(9, 80)
        Me.lblCardType.Name = "lblCardType"
        Me.lblCardType.Size = New System.Drawing.Size(93, 15)
        Me.lblCardType.TabIndex = 2
        Me.lblCardType.Text = "Select a card"
        '
        'optCreditPayment
        '
        Me.optCreditPayment.AutoSize = True
        Me.optCreditPayment.Location = New System.Drawing.Point(6, 48)
        Me.optCreditPayment.Name = "optCreditPayment"
        Me.optCreditPayment.Size = New System.Drawing.Size(96, 17)
        Me.optCreditPayment.TabIndex = 1
        Me.optCreditPayment.TabStop = True
        Me.optCreditPayment.Text = "Credit Payment"
        Me.optCreditPayment.UseVisualStyleBackColor = True
        '
        'optCashPayment
        '
        Me.optCashPayment.AutoSize = True
        Me.optCashPayment.Location = New System.Drawing.Point(6, 21)
        Me.optCashPayment.Name = "optCashPayment"
        Me.optCashPayment.Size = New System.Drawing.Size(93, 17)
        Me.optCashPayment.TabIndex = 0
        Me.optCashPayment.TabStop = True
        Me.optCashPayment.Text = "Cash Payment"
        Me.optCashPayment.UseVisualStyleBackColor = True
        '
        'grpCustomerInvoice
        '
        Me.grpCustomerInvoice.Controls.Add(Me.lblCustomerDisc)
        Me.grpCustomerInvoice.Controls.Add(Me.txtCustomerDisc)
        Me.grpCustomerInvoice.Controls.Add(Me.lblTotalPayable)
        Me.grpCustomerInvoice.Controls.Add(Me.txtTotalPayable)
        Me.grpCustomerInvoice.Controls.Add(Me.lblShopDisc)
        Me.grpCustomerInvoice.Controls.Add(Me.txtShopDisc)
        Me.grpCustomerInvoice.Controls.Add(Me.lblMembershipFee)
        Me.grpCustomerInvoice.Controls.Add(Me.txtMembershipFee)
        Me.grpCustomerInvoice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerInvoice.Location = New System.Drawing.Point(694, 299)
        Me.grpCustomerInvoice.Name = "grpCustomerInvoice"
        Me.grpCustomerInvoice.Size = New System.Drawing.Size(297, 116)
        Me.grpCustomerInvoice.TabIndex = 5
        Me.grpCustomerInvoice.TabStop = False
        Me.grpCustomerInvoice.Text = "Customer Invoice"
        '
        'lblCustomerDisc
        '
        Me.lblCustomerDisc.Location = New System.Drawing.Point(12, 66)
        Me.lblCustomerDisc.Name = "lblCustomerDisc"
        Me.lblCustomerDisc.Size = New System.Drawing.Size(113, 18)
        Me.lblCustomerDisc.TabIndex = 4
        Me.lblCustomerDisc.Text = "Customer Discount"
        '
        'txtCustomerDisc
        '
        Me.txtCustomerDisc.Location = New System.Drawing.Point(147, 65)
        Me.txtCustomerDisc.MaxLength = 15
        Me.txtCustomerDisc.Name = "txtCustomerDisc"
        Me.txtCustomerDisc.Size = New System.Drawing.Size(144, 20)
        Me.txtCustomerDisc.TabIndex = 5
        Me.txtCustomerDisc.Tag = ""
        '
        'lblTotalPayable
        '
        Me.lblTotalPayable.Location = New System.Drawing.Point(12, 92)
        Me.lblTotalPayable.Name = "lblTotalPayable"
        Me.lblTotalPayable.Size = New System.Drawing.Size(92, 15)
        Me.lblTotalPayable.TabIndex = 6
        Me.lblTotalPayable.Text = "Total Payable"
        '
        'txtTotalPayable
        '
        Me.txtTotalPayable.Location = New System.Drawing.Point(147, 89)
        Me.txtTotalPayable.MaxLength = 15
        Me.txtTotalPayable.Name = "txtTotalPayable"
        Me.txtTotalPayable.ReadOnly = True
        Me.txtTotalPayable.Size = New System.Drawing.Size(144, 20)
        Me.txtTotalPayable.TabIndex = 7
        Me.txtTotalPayable.TabStop = False
        Me.txtTotalPayable.Tag = ""
        '
        'lblShopDisc
        '
        Me.lblShopDisc.Location = New System.Drawing.Point(12, 41)
        Me.lblShopDisc.Name = "lblShopDisc"
        Me.lblShopDisc.Size = New System.Drawing.Size(113, 18)
        Me.lblShopDisc.TabIndex = 2
        Me.lblShopDisc.Text = "Shop Discount"
        '
        'txtShopDisc
        '
        Me.txtShopDisc.Location = New System.Drawing.Point(147, 40)
        Me.txtShopDisc.MaxLength = 15
        Me.txtShopDisc.Name = "txtShopDisc"
        Me.txtShopDisc.ReadOnly = True
        Me.txtShopDisc.Size = New System.Drawing.Size(144, 20)
        Me.txtShopDisc.TabIndex = 3
        Me.txtShopDisc.TabStop = False
        Me.txtShopDisc.Tag = ""
        '
        'lblMembershipFee
        '
        Me.lblMembershipFee.Location = New System.Drawing.Point(12, 18)
        Me.lblMembershipFee.Name = "lblMembershipFee"
        Me.lblMembershipFee.Size = New System.Drawing.Size(92, 15)
        Me.lblMembershipFee.TabIndex = 0
        Me.lblMembershipFee.Text = "Membership Fee"
        '
        'txtMembershipFee
        '
        Me.txtMembershipFee.Location = New System.Drawing.Point(148, 15)
        Me.txtMembershipFee.MaxLength = 15
        Me.txtMembershipFee.Name = "txtMembershipFee"
        Me.txtMembershipFee.ReadOnly = True
        Me.txtMembershipFee.Size = New System.Drawing.Size(144, 20)
        Me.txtMembershipFee.TabIndex = 1
        Me.txtMembershipFee.TabStop = False
        Me.txtMembershipFee.Tag = ""
        '
        'TabPgCustomerView
        '
        Me.TabPgCustomerView.Controls.Add(Me.GroupBox7)
        Me.TabPgCustomerView.Controls.Add(Me.GroupBox8)
        Me.TabPgCustomerView.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerView.Name = "TabPgCustomerView"
        Me.TabPgCustomerView.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgCustomerView.Size = New System.Drawing.Size(1014, 532)
        Me.TabPgCustomerView.TabIndex = 1
        Me.TabPgCustomerView.Text = "Customer View"
        Me.TabPgCustomerView.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.grdAllRecords)
        Me.GroupBox7.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(9, 246)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1001, 279)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 41)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 232)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar3.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar3.TabIndex = 6
        Me.UiCtrlGridBar3.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkOnlyShopCustomer)
        Me.GroupBox8.Controls.Add(Me.grpSeacrhCriteria)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1003, 234)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        '
        'chkOnlyShopCustomer
        '
        Me.chkOnlyShopCustomer.AutoSize = True
        Me.chkOnlyShopCustomer.Location = New System.Drawing.Point(5, 14)
        Me.chkOnlyShopCustomer.Name = "chkOnlyShopCustomer"
        Me.chkOnlyShopCustomer.Size = New System.Drawing.Size(157, 17)
        Me.chkOnlyShopCustomer.TabIndex = 0
        Me.chkOnlyShopCustomer.Text = "Show Only Shop Customers"
        Me.chkOnlyShopCustomer.UseVisualStyleBackColor = True
        '
        'grpSeacrhCriteria
        '
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchCustAdd)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchCustAdd)
        Me.grpSeacrhCriteria.Controls.Add(Me.grpdates)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchSpouseName)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchSpouseName)
        Me.grpSeacrhCriteria.Controls.Add(Me.btnSearch)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchMobilePhone)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchMobile)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchPhoneOff)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSeacrhPhoneOff)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchPhoneRes)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchPhoneRes)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchCustomerName)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblCustomerSearchName)
        Me.grpSeacrhCriteria.Location = New System.Drawing.Point(6, 37)
        Me.grpSeacrhCriteria.Name = "grpSeacrhCriteria"
        Me.grpSeacrhCriteria.Size = New System.Drawing.Size(991, 191)
        Me.grpSeacrhCriteria.TabIndex = 1
        Me.grpSeacrhCriteria.TabStop = False
        Me.grpSeacrhCriteria.Text = "Search Criteria"
        '
        'txtSearchCustAdd
        '
        Me.txtSearchCustAdd.Location = New System.Drawing.Point(118, 45)
        Me.txtSearchCustAdd.MaxLength = 250
        Me.txtSearchCustAdd.Name = "txtSearchCustAdd"
        Me.txtSearchCustAdd.Size = New System.Drawing.Size(396, 20)
        Me.txtSearchCustAdd.TabIndex = 13
        Me.txtSearchCustAdd.Tag = "IsRequired"
        '
        'lblSearchCustAdd
        '
        Me.lblSearchCustAdd.Location = New System.Drawing.Point(10, 48)
        Me.lblSearchCustAdd.Name = "lblSearchCustAdd"
        Me.lblSearchCustAdd.Size = New System.Drawing.Size(104, 15)
        Me.lblSearchCustAdd.TabIndex = 12
        Me.lblSearchCustAdd.Text = "Customer Address"
        '
        'grpdates
        '
        Me.grpdates.Controls.Add(Me.chkDates)
        Me.grpdates.Controls.Add(Me.dtpSearchStartDate)
        Me.grpdates.Controls.Add(Me.lblSearchStartDate)
        Me.grpdates.Controls.Add(Me.lblSearchEndDate)
        Me.grpdates.Controls.Add(Me.dtpSearchEndDate)
        Me.grpdates.Location = New System.Drawing.Point(304, 70)
        Me.grpdates.Name = "grpdates"
        Me.grpdates.Size = New System.Drawing.Size(210, 83)
        Me.grpdates.TabIndex = 10
        Me.grpdates.TabStop = False
        '
        'chkDates
        '
        Me.chkDates.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDates.Location = New System.Drawing.Point(4, -1)
        Me.chkDates.Name = "chkDates"
        Me.chkDates.Size = New System.Drawing.Size(122, 17)
        Me.chkDates.TabIndex = 0
        Me.chkDates.Text = "Include Date Range"
        Me.chkDates.UseVisualStyleBackColor = True
        '
        'dtpSearchStartDate
        '
        Me.dtpSearchStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpSearchStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSearchStartDate.Location = New System.Drawing.Point(99, 21)
        Me.dtpSearchStartDate.Name = "dtpSearchStartDate"
        Me.dtpSearchStartDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpSearchStartDate.TabIndex = 2
        '
        'lblSearchStartDate
        '
        Me.lblSearchStartDate.Location = New System.Drawing.Point(26, 24)
        Me.lblSearchStartDate.Name = "lblSearchStartDate"
        Me.lblSearchStartDate.Size = New System.Drawing.Size(67, 15)
        Me.lblSearchStartDate.TabIndex = 1
        Me.lblSearchStartDate.Text = "Start Date"
        '
        'lblSearchEndDate
        '
        Me.lblSearchEndDate.Location = New System.Drawing.Point(26, 49)
        Me.lblSearchEndDate.Name = "lblSearchEndDate"
        Me.lblSearchEndDate.Size = New System.Drawing.Size(68, 15)
        Me.lblSearchEndDate.TabIndex = 3
        Me.lblSearchEndDate.Text = "End Date"
        '
        'dtpSearchEndDate
        '
        Me.dtpSearchEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpSearchEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSearchEndDate.Location = New System.Drawing.Point(99, 46)
        Me.dtpSearchEndDate.Name = "dtpSearchEndDate"
        Me.dtpSearchEndDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpSearchEndDate.TabIndex = 4
        '
        'txtSearchSpouseName
        '
        Me.txtSearchSpouseName.Location = New System.Drawing.Point(118, 71)
        Me.txtSearchSpouseName.MaxLength = 15
        Me.txtSearchSpouseName.Name = "txtSearchSpouseName"
        Me.txtSearchSpouseName.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchSpouseName.TabIndex = 3
        Me.txtSearchSpouseName.Tag = "IsRequired"
        '
        'lblSearchSpouseName
        '
        Me.lblSearchSpouseName.Location = New System.Drawing.Point(10, 74)
        Me.lblSearchSpouseName.Name = "lblSearchSpouseName"
        Me.lblSearchSpouseName.Size = New System.Drawing.Size(104, 15)
        Me.lblSearchSpouseName.TabIndex = 2
        Me.lblSearchSpouseName.Text = "Spouse Name"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(402, 159)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(112, 26)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Tag = "HideText"
        Me.btnSearch.Text = " Search Customer"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'txtSearchMobilePhone
        '
        Me.txtSearchMobilePhone.Location = New System.Drawing.Point(118, 149)
        Me.txtSearchMobilePhone.MaxLength = 15
        Me.txtSearchMobilePhone.Name = "txtSearchMobilePhone"
        Me.txtSearchMobilePhone.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchMobilePhone.TabIndex = 9
        Me.txtSearchMobilePhone.Tag = "IsRequired"
        '
        'lblSearchMobile
        '
        Me.lblSearchMobile.Location = New System.Drawing.Point(10, 152)
        Me.lblSearchMobile.Name = "lblSearchMobile"
        Me.lblSearchMobile.Size = New System.Drawing.Size(73, 15)
        Me.lblSearchMobile.TabIndex = 8
        Me.lblSearchMobile.Text = "Mobile"
        '
        'txtSearchPhoneOff
        '
        Me.txtSearchPhoneOff.Location = New System.Drawing.Point(118, 123)
        Me.txtSearchPhoneOff.MaxLength = 15
        Me.txtSearchPhoneOff.Name = "txtSearchPhoneOff"
        Me.txtSearchPhoneOff.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchPhoneOff.TabIndex = 7
        Me.txtSearchPhoneOff.Tag = "IsRequired"
        '
        'lblSeacrhPhoneOff
        '
        Me.lblSeacrhPhoneOff.Location = New System.Drawing.Point(10, 126)
        Me.lblSeacrhPhoneOff.Name = "lblSeacrhPhoneOff"
        Me.lblSeacrhPhoneOff.Size = New System.Drawing.Size(82, 15)
        Me.lblSeacrhPhoneOff.TabIndex = 6
        Me.lblSeacrhPhoneOff.Text = "Phone Office"
        '
        'txtSearchPhoneRes
        '
        Me.txtSearchPhoneRes.Location = New System.Drawing.Point(118, 97)
        Me.txtSearchPhoneRes.MaxLength = 15
        Me.txtSearchPhoneRes.Name = "txtSearchPhoneRes"
        Me.txtSearchPhoneRes.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchPhoneRes.TabIndex = 5
        Me.txtSearchPhoneRes.Tag = "IsRequired"
        '
        'lblSearchPhoneRes
        '
        Me.lblSearchPhoneRes.Location = New System.Drawing.Point(10, 100)
        Me.lblSearchPhoneRes.Name = "lblSearchPhoneRes"
        Me.lblSearchPhoneRes.Size = New System.Drawing.Size(82, 15)
        Me.lblSearchPhoneRes.TabIndex = 4
        Me.lblSearchPhoneRes.Text = "Phone Res."
        '
        'txtSearchCustomerName
        '
        Me.txtSearchCustomerName.Location = New System.Drawing.Point(118, 20)
        Me.txtSearchCustomerName.MaxLength = 250
        Me.txtSearchCustomerName.Name = "txtSearchCustomerName"
        Me.txtSearchCustomerName.Size = New System.Drawing.Size(396, 20)
        Me.txtSearchCustomerName.TabIndex = 1
        Me.txtSearchCustomerName.Tag = "IsRequired"
        '
        'lblCustomerSearchName
        '
        Me.lblCustomerSearchName.Location = New System.Drawing.Point(10, 23)
        Me.lblCustomerSearchName.Name = "lblCustomerSearchName"
        Me.lblCustomerSearchName.Size = New System.Drawing.Size(104, 15)
        Me.lblCustomerSearchName.TabIndex = 0
        Me.lblCustomerSearchName.Text = "Customer Name"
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
        Me.btnFirst.TabIndex = 9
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
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 8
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
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 7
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
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 6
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
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GridEX1)
        Me.GroupBox3.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(9, 243)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1001, 279)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX1.EmptyRows = True
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX1.Location = New System.Drawing.Point(3, 41)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Size = New System.Drawing.Size(986, 232)
        Me.GridEX1.TabIndex = 0
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar2.MyGrid = Nothing
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox4.Controls.Add(Me.UiCtrlCustomerCode1)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.ComboBox1)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.TextBox4)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.TextBox10)
        Me.GroupBox4.Controls.Add(Me.TextBox11)
        Me.GroupBox4.Controls.Add(Me.TextBox12)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1003, 234)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy HH:MM:ss tt"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(88, 89)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(149, 20)
        Me.DateTimePicker1.TabIndex = 7
        '
        'UiCtrlCustomerCode1
        '
        Me.UiCtrlCustomerCode1.CustomerCreditLimit = 0L
        Me.UiCtrlCustomerCode1.CustomerID = 0
        Me.UiCtrlCustomerCode1.CustomerName = Nothing
        Me.UiCtrlCustomerCode1.CustomerTypeID = 0
        Me.UiCtrlCustomerCode1.DiscountPercentage = 0.0R
        Me.UiCtrlCustomerCode1.EnableSecurity = False
        Me.UiCtrlCustomerCode1.FilterByShopID = 0
        Me.UiCtrlCustomerCode1.HaveEndDate = False
        Me.UiCtrlCustomerCode1.HelpKeyPressed = False
        Me.UiCtrlCustomerCode1.isCreditAllow = False
        Me.UiCtrlCustomerCode1.IsShopUser = False
        Me.UiCtrlCustomerCode1.Location = New System.Drawing.Point(88, 12)
        Me.UiCtrlCustomerCode1.MobilePhone = Nothing
        Me.UiCtrlCustomerCode1.Name = "UiCtrlCustomerCode1"
        Me.UiCtrlCustomerCode1.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCtrlCustomerCode1.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode1.ShowAddCustomer = False
        Me.UiCtrlCustomerCode1.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode1.Size = New System.Drawing.Size(168, 20)
        Me.UiCtrlCustomerCode1.TabIndex = 1
        Me.UiCtrlCustomerCode1.Tag = "IsRequired"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(262, 12)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(167, 20)
        Me.TextBox1.TabIndex = 18
        Me.TextBox1.TabStop = False
        Me.TextBox1.Tag = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(88, 115)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(149, 21)
        Me.ComboBox1.TabIndex = 9
        Me.ComboBox1.Tag = "IsRequired"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 119)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Payment Type"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox2)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.TextBox3)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 164)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(251, 63)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Cheque Detail"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(83, 39)
        Me.TextBox2.MaxLength = 25
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(149, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Tag = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Number"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(83, 15)
        Me.TextBox3.MaxLength = 25
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(149, 20)
        Me.TextBox3.TabIndex = 1
        Me.TextBox3.Tag = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Bank Name"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Payment Date"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(88, 143)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(149, 20)
        Me.TextBox4.TabIndex = 11
        Me.TextBox4.TabStop = False
        Me.TextBox4.Tag = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Credit Limit"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TextBox5)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.TextBox6)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.TextBox7)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.TextBox8)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.TextBox9)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Location = New System.Drawing.Point(435, 9)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(355, 149)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Receipt Detail"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(127, 119)
        Me.TextBox5.MaxLength = 50
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(212, 20)
        Me.TextBox5.TabIndex = 12
        Me.TextBox5.TabStop = False
        Me.TextBox5.Tag = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Balance Payable"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(127, 94)
        Me.TextBox6.MaxLength = 50
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(212, 20)
        Me.TextBox6.TabIndex = 10
        Me.TextBox6.TabStop = False
        Me.TextBox6.Tag = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(9, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Paid Amount"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(127, 69)
        Me.TextBox7.MaxLength = 50
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(212, 20)
        Me.TextBox7.TabIndex = 8
        Me.TextBox7.TabStop = False
        Me.TextBox7.Tag = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(9, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Received Amount"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(127, 44)
        Me.TextBox8.MaxLength = 50
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(212, 20)
        Me.TextBox8.TabIndex = 6
        Me.TextBox8.TabStop = False
        Me.TextBox8.Tag = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(9, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 16)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Total Purchase"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(127, 19)
        Me.TextBox9.MaxLength = 50
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(212, 20)
        Me.TextBox9.TabIndex = 4
        Me.TextBox9.TabStop = False
        Me.TextBox9.Tag = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Closing Balance"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(444, 167)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 15)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Comments"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(9, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 15)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Payment Amount"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(9, 41)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 15)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Payment No"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(562, 164)
        Me.TextBox10.MaxLength = 250
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(228, 63)
        Me.TextBox10.TabIndex = 14
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(88, 64)
        Me.TextBox11.MaxLength = 9
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(149, 20)
        Me.TextBox11.TabIndex = 5
        Me.TextBox11.Tag = "IsRequired"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(88, 38)
        Me.TextBox12.MaxLength = 15
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(149, 20)
        Me.TextBox12.TabIndex = 3
        Me.TextBox12.Tag = "IsRequired"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(9, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Customer"
        '
        'frmCustomerInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCustomer)
        Me.KeyPreview = True
        Me.Name = "frmCustomerInfo"
        Me.Tag = "IsRequired"
        Me.Text = "Customer Defination"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCustomer.ResumeLayout(False)
        Me.TabPgCustomerInfo.ResumeLayout(False)
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.grpCustomerBasicInfo.ResumeLayout(False)
        Me.grpCustomerBasicInfo.PerformLayout()
        Me.grpCustomerRef.ResumeLayout(False)
        Me.grpCustomerRef.PerformLayout()
        Me.grpCustomerContact.ResumeLayout(False)
        Me.grpGenderInformation.ResumeLayout(False)
        Me.grpGenderInformation.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpCustomerContact1.ResumeLayout(False)
        Me.grpCustomerContact1.PerformLayout()
        Me.grpCustomerContact2.ResumeLayout(False)
        Me.grpCustomerContact2.PerformLayout()
        Me.grpCustomerContact3.ResumeLayout(False)
        Me.grpCustomerContact3.PerformLayout()
        Me.grpCreditInfo.ResumeLayout(False)
        Me.grpCreditInfo.PerformLayout()
        Me.grpOpeningBalance.ResumeLayout(False)
        Me.grpOpeningBalance.PerformLayout()
        Me.grpDuplicate_Renewal.ResumeLayout(False)
        Me.grpDuplicate_Renewal.PerformLayout()
        Me.grpMembershipFeePayment.ResumeLayout(False)
        Me.grpMembershipFeePayment.PerformLayout()
        Me.grpCustomerInvoice.ResumeLayout(False)
        Me.grpCustomerInvoice.PerformLayout()
        Me.TabPgCustomerView.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.grpSeacrhCriteria.ResumeLayout(False)
        Me.grpSeacrhCriteria.PerformLayout()
        Me.grpdates.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabCustomer As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCustomerInfo As System.Windows.Forms.TabPage
    Friend WithEvents TabPgCustomerView As System.Windows.Forms.TabPage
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
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents chkRefreshColl As System.Windows.Forms.CheckBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents grpCustomerBasicInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblShopCode As System.Windows.Forms.TextBox
    Friend WithEvents dtpAnniversary As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerNo As System.Windows.Forms.TextBox
    Friend WithEvents lblAnniversary As System.Windows.Forms.Label
    Friend WithEvents grpCustomerRef As System.Windows.Forms.GroupBox
    Friend WithEvents lblRefPhone As System.Windows.Forms.Label
    Friend WithEvents txtRefPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblRefName As System.Windows.Forms.Label
    Friend WithEvents txtRefName As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerRefNo As System.Windows.Forms.Label
    Friend WithEvents txtCustomerRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblExpiryDate As System.Windows.Forms.Label
    Friend WithEvents dtpDOB As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpExpiryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblDOB As System.Windows.Forms.Label
    Friend WithEvents cboCustomerGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomerGrp As System.Windows.Forms.Label
    Friend WithEvents cboCustomerType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomerType As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents grpCustomerContact As System.Windows.Forms.GroupBox
    Friend WithEvents grpGenderInformation As System.Windows.Forms.GroupBox
    Friend WithEvents lblSpouseName As System.Windows.Forms.Label
    Friend WithEvents txtSpouseName As System.Windows.Forms.TextBox
    Friend WithEvents cboGender As System.Windows.Forms.ComboBox
    Friend WithEvents lblGender As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblGLAcc As System.Windows.Forms.Label
    Friend WithEvents txtCustomerOccupation As System.Windows.Forms.TextBox
    Friend WithEvents txtGLAccount As Zenbevel.uiCtrlGLAccount
    Friend WithEvents lblCustomerOccuptaion As System.Windows.Forms.Label
    Friend WithEvents ChkMailingStatus As System.Windows.Forms.CheckBox
    Friend WithEvents grpCustomerContact1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents cboArea As System.Windows.Forms.ComboBox
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents cboCity As System.Windows.Forms.ComboBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents grpCustomerContact2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblPhoneOffice As System.Windows.Forms.Label
    Friend WithEvents txtPhoneOffice As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblMobilePhone As System.Windows.Forms.Label
    Friend WithEvents txtMobilePhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhoneRes As System.Windows.Forms.Label
    Friend WithEvents txtPhoneRes As System.Windows.Forms.TextBox
    Friend WithEvents grpCustomerContact3 As System.Windows.Forms.GroupBox
    Friend WithEvents MskCustomerNIC As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents lblCustomerNIC As System.Windows.Forms.Label
    Friend WithEvents grpCreditInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpOpeningBalance As System.Windows.Forms.GroupBox
    Friend WithEvents lblOpeningDate As System.Windows.Forms.Label
    Friend WithEvents dtpOpening As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCustOpeningBalance As System.Windows.Forms.Label
    Friend WithEvents txtCustOpeningBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblCreditLimit As System.Windows.Forms.Label
    Friend WithEvents txtCreditLimit As System.Windows.Forms.TextBox
    Friend WithEvents chkAllowCredit As System.Windows.Forms.CheckBox
    Friend WithEvents grpDuplicate_Renewal As System.Windows.Forms.GroupBox
    Friend WithEvents optRenewCard As System.Windows.Forms.RadioButton
    Friend WithEvents optDuplicateCard As System.Windows.Forms.RadioButton
    Friend WithEvents optNone As System.Windows.Forms.RadioButton
    Friend WithEvents grpMembershipFeePayment As System.Windows.Forms.GroupBox
    Friend WithEvents cboCardType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCardType As System.Windows.Forms.Label
    Friend WithEvents optCreditPayment As System.Windows.Forms.RadioButton
    Friend WithEvents optCashPayment As System.Windows.Forms.RadioButton
    Friend WithEvents grpCustomerInvoice As System.Windows.Forms.GroupBox
    Friend WithEvents lblCustomerDisc As System.Windows.Forms.Label
    Friend WithEvents txtCustomerDisc As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalPayable As System.Windows.Forms.Label
    Friend WithEvents txtTotalPayable As System.Windows.Forms.TextBox
    Friend WithEvents lblShopDisc As System.Windows.Forms.Label
    Friend WithEvents txtShopDisc As System.Windows.Forms.TextBox
    Friend WithEvents lblMembershipFee As System.Windows.Forms.Label
    Friend WithEvents txtMembershipFee As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar3 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOnlyShopCustomer As System.Windows.Forms.CheckBox
    Friend WithEvents grpSeacrhCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents txtSearchCustAdd As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchCustAdd As System.Windows.Forms.Label
    Friend WithEvents grpdates As System.Windows.Forms.GroupBox
    Friend WithEvents chkDates As System.Windows.Forms.CheckBox
    Friend WithEvents dtpSearchStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSearchStartDate As System.Windows.Forms.Label
    Friend WithEvents lblSearchEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpSearchEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSearchSpouseName As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchSpouseName As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearchMobilePhone As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchMobile As System.Windows.Forms.Label
    Friend WithEvents txtSearchPhoneOff As System.Windows.Forms.TextBox
    Friend WithEvents lblSeacrhPhoneOff As System.Windows.Forms.Label
    Friend WithEvents txtSearchPhoneRes As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchPhoneRes As System.Windows.Forms.Label
    Friend WithEvents txtSearchCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerSearchName As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar2 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents UiCtrlCustomerCode1 As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
