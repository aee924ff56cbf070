Partial Class frmCustomerClaims
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomerClaims))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.TabCustomerClaims = New System.Windows.Forms.TabControl()
        Me.TabPageNewCustomerClaims = New System.Windows.Forms.TabPage()
        Me.grdResult = New System.Windows.Forms.GroupBox()
        Me.txtProductCode = New Zenbevel.uiCtrlProductCode()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Ui_grdNewERF = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Ui_txtMember = New Zenbevel.uiCtrlCustomerCode()
        Me.Ui_txtErfComments = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Ui_txtNewErfMemberPhone = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Ui_txtNewErfMemberName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Ui_txtNewErfIssueDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Ui_txtNewErfInvoiceNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Ui_txtNewErfNo = New System.Windows.Forms.TextBox()
        Me.lblCCFNo = New System.Windows.Forms.Label()
        Me.Ui_txtNewErfMemberID = New System.Windows.Forms.TextBox()
        Me.TabPageCCFSearch = New System.Windows.Forms.TabPage()
        Me.grpShopInfo = New System.Windows.Forms.GroupBox()
        Me.ui_lstShops = New Zenbevel.uiListControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Ui_cmdDetailSearch = New System.Windows.Forms.Button()
        Me.Ui_optSelectedCCF = New System.Windows.Forms.RadioButton()
        Me.Ui_cmdReset = New System.Windows.Forms.Button()
        Me.Ui_optPendingCCF = New System.Windows.Forms.RadioButton()
        Me.Ui_lstSelectedCCF = New Zenbevel.uiListControl()
        Me.Ui_txtMemberNoSearch = New Zenbevel.uiCtrlCustomerCode()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Ui_chkAllSearch = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Ui_txtFromDateSearch = New System.Windows.Forms.DateTimePicker()
        Me.Ui_txtToDateSearch = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Ui_txtERFNoSearchTo = New System.Windows.Forms.TextBox()
        Me.Ui_txtERFNoSarchFrom = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabSearchResults = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Ui_grdErfProducts = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar3 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Ui_grdERF = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.TabCCFProcessing = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Ui_optRejectedByHO = New System.Windows.Forms.RadioButton()
        Me.Ui_optAcceptedByHOPayBack = New System.Windows.Forms.RadioButton()
        Me.Ui_optAcceptedByHOAlter = New System.Windows.Forms.RadioButton()
        Me.Ui_optAcceptedByShop = New System.Windows.Forms.RadioButton()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Ui_txtNetPrice = New System.Windows.Forms.TextBox()
        Me.Ui_txtMemberPercent = New System.Windows.Forms.TextBox()
        Me.Ui_txtDiscount = New System.Windows.Forms.TextBox()
        Me.Ui_txtCurrentPrice = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Ui_txtComments = New System.Windows.Forms.TextBox()
        Me.Ui_txtDate = New System.Windows.Forms.DateTimePicker()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Ui_txtCloseErfComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtCloseErfDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtDispatchToHoDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtTimeBarredComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtTimeBarredDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtReceiveFromHoDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtPayAtShopComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtPayAtShopDate = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Ui_txtHoVerifyDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtHoVerifyComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtHoDecisionComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtHoSendBkToShopDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtHoDecisionDate = New System.Windows.Forms.TextBox()
        Me.Ui_txtHoReceiveDate = New System.Windows.Forms.TextBox()
        Me.Ui_lblStatus = New System.Windows.Forms.TextBox()
        Me.Ui_lblIssueDate = New System.Windows.Forms.TextBox()
        Me.Ui_lblErfNo = New System.Windows.Forms.TextBox()
        Me.Ui_lblMemberPhone = New System.Windows.Forms.TextBox()
        Me.Ui_lblMemberAddress = New System.Windows.Forms.TextBox()
        Me.Ui_lblMemberName = New System.Windows.Forms.TextBox()
        Me.Ui_lblMemberCode = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Ui_txtCustomerComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtProductName = New System.Windows.Forms.TextBox()
        Me.Ui_txtShopComm = New System.Windows.Forms.TextBox()
        Me.Ui_txtProductCode = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Ui_cmdVerify = New System.Windows.Forms.Button()
        Me.Ui_cmdSendToShop = New System.Windows.Forms.Button()
        Me.Ui_cmdDecidedAtHO = New System.Windows.Forms.Button()
        Me.Ui_cmdReceiveAtHO = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Ui_cmdTimeBarred = New System.Windows.Forms.Button()
        Me.Ui_cmdCloseERF = New System.Windows.Forms.Button()
        Me.Ui_cmdReceiveFromHO = New System.Windows.Forms.Button()
        Me.Ui_cmdDispatchToHO = New System.Windows.Forms.Button()
        Me.Ui_cmdPayAtShop = New System.Windows.Forms.Button()
        Me.uictrlButtonPanels = New System.Windows.Forms.Panel()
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
        Me.TabCustomerClaims.SuspendLayout()
        Me.TabPageNewCustomerClaims.SuspendLayout()
        Me.grdResult.SuspendLayout()
        CType(Me.Ui_grdNewERF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageCCFSearch.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabSearchResults.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.Ui_grdErfProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Ui_grdERF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCCFProcessing.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.uictrlButtonPanels.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCustomerClaims
        '
        Me.TabCustomerClaims.Controls.Add(Me.TabPageNewCustomerClaims)
        Me.TabCustomerClaims.Controls.Add(Me.TabPageCCFSearch)
        Me.TabCustomerClaims.Controls.Add(Me.TabSearchResults)
        Me.TabCustomerClaims.Controls.Add(Me.TabCCFProcessing)
        Me.TabCustomerClaims.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCustomerClaims.Location = New System.Drawing.Point(2, 1)
        Me.TabCustomerClaims.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCustomerClaims.Name = "TabCustomerClaims"
        Me.TabCustomerClaims.Padding = New System.Drawing.Point(0, 0)
        Me.TabCustomerClaims.SelectedIndex = 0
        Me.TabCustomerClaims.Size = New System.Drawing.Size(1028, 553)
        Me.TabCustomerClaims.TabIndex = 0
        '
        'TabPageNewCustomerClaims
        '
        Me.TabPageNewCustomerClaims.Controls.Add(Me.grdResult)
        Me.TabPageNewCustomerClaims.Controls.Add(Me.GroupBox1)
        Me.TabPageNewCustomerClaims.Location = New System.Drawing.Point(4, 23)
        Me.TabPageNewCustomerClaims.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPageNewCustomerClaims.Name = "TabPageNewCustomerClaims"
        Me.TabPageNewCustomerClaims.Size = New System.Drawing.Size(1020, 526)
        Me.TabPageNewCustomerClaims.TabIndex = 0
        Me.TabPageNewCustomerClaims.Text = "New Customer Claims"
        Me.TabPageNewCustomerClaims.UseVisualStyleBackColor = True
        '
        'grdResult
        '
        Me.grdResult.Controls.Add(Me.txtProductCode)
        Me.grdResult.Controls.Add(Me.Label6)
        Me.grdResult.Controls.Add(Me.Ui_grdNewERF)
        Me.grdResult.Controls.Add(Me.UiCtrlGridBar2)
        Me.grdResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grdResult.Location = New System.Drawing.Point(7, 217)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.Size = New System.Drawing.Size(1002, 307)
        Me.grdResult.TabIndex = 6
        Me.grdResult.TabStop = False
        Me.grdResult.Text = "CCF Products"
        '
        'txtProductCode
        '
        Me.txtProductCode.AllowHold = False
        Me.txtProductCode.ApplyLineItemFilter = False
        Me.txtProductCode.ClearAfterSelection = True
        Me.txtProductCode.CombinitionCode = ""
        Me.txtProductCode.CombinitionID = 0
        Me.txtProductCode.CombinitionName = ""
        Me.txtProductCode.CostPrice = 0.0R
        Me.txtProductCode.CustomerBarCodeEnabled = False
        Me.txtProductCode.EditMask = ""
        Me.txtProductCode.FilterByLineItemCombo = Nothing
        Me.txtProductCode.IsNewRecord = False
        Me.txtProductCode.KeepFocus = True
        Me.txtProductCode.LineItemID = 0
        Me.txtProductCode.LineItemName = ""
        Me.txtProductCode.Location = New System.Drawing.Point(121, 22)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.NewMode = False
        Me.txtProductCode.Price = 0.0R
        Me.txtProductCode.ProductCode = ""
        Me.txtProductCode.ProductCombinitionID = 0
        Me.txtProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ProductID = 0
        Me.txtProductCode.ProductItemID = 0
        Me.txtProductCode.Size = New System.Drawing.Size(227, 22)
        Me.txtProductCode.SizeCode = ""
        Me.txtProductCode.SizeID = 0
        Me.txtProductCode.SizeName = ""
        Me.txtProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtProductCode.Stock = 0.0R
        Me.txtProductCode.TabIndex = 28
        Me.txtProductCode.Tag = ""
        Me.txtProductCode.VAT = 0.0R
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 14)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Scan Products"
        '
        'Ui_grdNewERF
        '
        Me.Ui_grdNewERF.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.Ui_grdNewERF.DesignTimeLayout = GridEXLayout1
        Me.Ui_grdNewERF.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.Ui_grdNewERF.EmptyRows = True
        Me.Ui_grdNewERF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Ui_grdNewERF.GroupByBoxVisible = False
        Me.Ui_grdNewERF.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.Ui_grdNewERF.Location = New System.Drawing.Point(14, 85)
        Me.Ui_grdNewERF.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_grdNewERF.Name = "Ui_grdNewERF"
        Me.Ui_grdNewERF.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.Ui_grdNewERF.Size = New System.Drawing.Size(969, 218)
        Me.Ui_grdNewERF.TabIndex = 1
        Me.Ui_grdNewERF.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.Ui_grdNewERF.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(14, 56)
        Me.UiCtrlGridBar2.MyGrid = Me.Ui_grdNewERF
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(969, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Ui_txtMember)
        Me.GroupBox1.Controls.Add(Me.Ui_txtErfComments)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Ui_txtNewErfMemberPhone)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Ui_txtNewErfMemberName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Ui_txtNewErfIssueDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Ui_txtNewErfInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Ui_txtNewErfNo)
        Me.GroupBox1.Controls.Add(Me.lblCCFNo)
        Me.GroupBox1.Controls.Add(Me.Ui_txtNewErfMemberID)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 208)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(11, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 14)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Member Name"
        '
        'Ui_txtMember
        '
        Me.Ui_txtMember.CustomerCreditLimit = CType(0, Long)
        Me.Ui_txtMember.CustomerID = 0
        Me.Ui_txtMember.CustomerName = Nothing
        Me.Ui_txtMember.DiscountPercentage = 0.0R
        Me.Ui_txtMember.FilterByShopID = 0
        Me.Ui_txtMember.IsShopUser = False
        Me.Ui_txtMember.Location = New System.Drawing.Point(121, 54)
        Me.Ui_txtMember.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_txtMember.MobilePhone = Nothing
        Me.Ui_txtMember.Name = "Ui_txtMember"
        Me.Ui_txtMember.SelectedCustomerShopID = 0
        Me.Ui_txtMember.ShowAddCustomer = False
        Me.Ui_txtMember.ShowOnlyCreditCustomers = False
        Me.Ui_txtMember.Size = New System.Drawing.Size(175, 22)
        Me.Ui_txtMember.TabIndex = 27
        Me.Ui_txtMember.Tag = Nothing
        '
        'Ui_txtErfComments
        '
        Me.Ui_txtErfComments.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_txtErfComments.Location = New System.Drawing.Point(121, 126)
        Me.Ui_txtErfComments.MaxLength = 250
        Me.Ui_txtErfComments.Multiline = True
        Me.Ui_txtErfComments.Name = "Ui_txtErfComments"
        Me.Ui_txtErfComments.Size = New System.Drawing.Size(595, 76)
        Me.Ui_txtErfComments.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 14)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Comments"
        '
        'Ui_txtNewErfMemberPhone
        '
        Me.Ui_txtNewErfMemberPhone.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtNewErfMemberPhone.Location = New System.Drawing.Point(121, 102)
        Me.Ui_txtNewErfMemberPhone.Name = "Ui_txtNewErfMemberPhone"
        Me.Ui_txtNewErfMemberPhone.ReadOnly = True
        Me.Ui_txtNewErfMemberPhone.Size = New System.Drawing.Size(595, 22)
        Me.Ui_txtNewErfMemberPhone.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 14)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Phone #"
        '
        'Ui_txtNewErfMemberName
        '
        Me.Ui_txtNewErfMemberName.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtNewErfMemberName.Location = New System.Drawing.Point(121, 78)
        Me.Ui_txtNewErfMemberName.Name = "Ui_txtNewErfMemberName"
        Me.Ui_txtNewErfMemberName.ReadOnly = True
        Me.Ui_txtNewErfMemberName.Size = New System.Drawing.Size(595, 22)
        Me.Ui_txtNewErfMemberName.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 14)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Member #"
        '
        'Ui_txtNewErfIssueDate
        '
        Me.Ui_txtNewErfIssueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Ui_txtNewErfIssueDate.Location = New System.Drawing.Point(606, 30)
        Me.Ui_txtNewErfIssueDate.Name = "Ui_txtNewErfIssueDate"
        Me.Ui_txtNewErfIssueDate.Size = New System.Drawing.Size(110, 22)
        Me.Ui_txtNewErfIssueDate.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(508, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 14)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Issue Date"
        '
        'Ui_txtNewErfInvoiceNo
        '
        Me.Ui_txtNewErfInvoiceNo.Location = New System.Drawing.Point(392, 30)
        Me.Ui_txtNewErfInvoiceNo.MaxLength = 10
        Me.Ui_txtNewErfInvoiceNo.Name = "Ui_txtNewErfInvoiceNo"
        Me.Ui_txtNewErfInvoiceNo.Size = New System.Drawing.Size(100, 22)
        Me.Ui_txtNewErfInvoiceNo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(302, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 14)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Invoice #"
        '
        'Ui_txtNewErfNo
        '
        Me.Ui_txtNewErfNo.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtNewErfNo.Location = New System.Drawing.Point(121, 30)
        Me.Ui_txtNewErfNo.Name = "Ui_txtNewErfNo"
        Me.Ui_txtNewErfNo.ReadOnly = True
        Me.Ui_txtNewErfNo.Size = New System.Drawing.Size(175, 22)
        Me.Ui_txtNewErfNo.TabIndex = 0
        '
        'lblCCFNo
        '
        Me.lblCCFNo.AutoSize = True
        Me.lblCCFNo.Location = New System.Drawing.Point(11, 30)
        Me.lblCCFNo.Name = "lblCCFNo"
        Me.lblCCFNo.Size = New System.Drawing.Size(44, 14)
        Me.lblCCFNo.TabIndex = 15
        Me.lblCCFNo.Text = "CFF #"
        '
        'Ui_txtNewErfMemberID
        '
        Me.Ui_txtNewErfMemberID.Location = New System.Drawing.Point(685, 150)
        Me.Ui_txtNewErfMemberID.Name = "Ui_txtNewErfMemberID"
        Me.Ui_txtNewErfMemberID.Size = New System.Drawing.Size(18, 22)
        Me.Ui_txtNewErfMemberID.TabIndex = 28
        Me.Ui_txtNewErfMemberID.Visible = False
        '
        'TabPageCCFSearch
        '
        Me.TabPageCCFSearch.Controls.Add(Me.grpShopInfo)
        Me.TabPageCCFSearch.Controls.Add(Me.GroupBox2)
        Me.TabPageCCFSearch.Location = New System.Drawing.Point(4, 23)
        Me.TabPageCCFSearch.Name = "TabPageCCFSearch"
        Me.TabPageCCFSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCCFSearch.Size = New System.Drawing.Size(1020, 534)
        Me.TabPageCCFSearch.TabIndex = 1
        Me.TabPageCCFSearch.Text = "CCF Search"
        Me.TabPageCCFSearch.UseVisualStyleBackColor = True
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.ui_lstShops)
        Me.grpShopInfo.Location = New System.Drawing.Point(714, 6)
        Me.grpShopInfo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grpShopInfo.Size = New System.Drawing.Size(297, 522)
        Me.grpShopInfo.TabIndex = 4
        Me.grpShopInfo.TabStop = False
        '
        'ui_lstShops
        '
        Me.ui_lstShops.AddWhichConfiguration = Utility.Utility.EnumProjectForms.Margins
        Me.ui_lstShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ui_lstShops.BackColor = System.Drawing.Color.Transparent
        Me.ui_lstShops.disableWhenChecked = False
        Me.ui_lstShops.HeadingLabelName = Nothing
        Me.ui_lstShops.HeadingText = "Shop Info"
        Me.ui_lstShops.Location = New System.Drawing.Point(14, 10)
        Me.ui_lstShops.Margin = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.ui_lstShops.Name = "ui_lstShops"
        Me.ui_lstShops.ShowAddNewButton = False
        Me.ui_lstShops.ShowInverse = True
        Me.ui_lstShops.ShowMagnifierButton = False
        Me.ui_lstShops.ShowNoCheck = False
        Me.ui_lstShops.ShowResetAllButton = False
        Me.ui_lstShops.ShowSelectall = True
        Me.ui_lstShops.Size = New System.Drawing.Size(278, 495)
        Me.ui_lstShops.TabIndex = 0
        Me.ui_lstShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Ui_txtMemberNoSearch)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Ui_chkAllSearch)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Ui_txtFromDateSearch)
        Me.GroupBox2.Controls.Add(Me.Ui_txtToDateSearch)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Ui_txtERFNoSearchTo)
        Me.GroupBox2.Controls.Add(Me.Ui_txtERFNoSarchFrom)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(704, 522)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Ui_cmdDetailSearch)
        Me.GroupBox3.Controls.Add(Me.Ui_optSelectedCCF)
        Me.GroupBox3.Controls.Add(Me.Ui_cmdReset)
        Me.GroupBox3.Controls.Add(Me.Ui_optPendingCCF)
        Me.GroupBox3.Controls.Add(Me.Ui_lstSelectedCCF)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 107)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(395, 409)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "CCF Status"
        '
        'Ui_cmdDetailSearch
        '
        Me.Ui_cmdDetailSearch.Location = New System.Drawing.Point(99, 372)
        Me.Ui_cmdDetailSearch.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdDetailSearch.Name = "Ui_cmdDetailSearch"
        Me.Ui_cmdDetailSearch.Size = New System.Drawing.Size(130, 31)
        Me.Ui_cmdDetailSearch.TabIndex = 29
        Me.Ui_cmdDetailSearch.Text = "Search"
        Me.Ui_cmdDetailSearch.UseVisualStyleBackColor = True
        '
        'Ui_optSelectedCCF
        '
        Me.Ui_optSelectedCCF.AutoSize = True
        Me.Ui_optSelectedCCF.Location = New System.Drawing.Point(26, 41)
        Me.Ui_optSelectedCCF.Name = "Ui_optSelectedCCF"
        Me.Ui_optSelectedCCF.Size = New System.Drawing.Size(79, 18)
        Me.Ui_optSelectedCCF.TabIndex = 2
        Me.Ui_optSelectedCCF.Text = "Selected"
        Me.Ui_optSelectedCCF.UseVisualStyleBackColor = True
        '
        'Ui_cmdReset
        '
        Me.Ui_cmdReset.Location = New System.Drawing.Point(237, 372)
        Me.Ui_cmdReset.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdReset.Name = "Ui_cmdReset"
        Me.Ui_cmdReset.Size = New System.Drawing.Size(130, 31)
        Me.Ui_cmdReset.TabIndex = 28
        Me.Ui_cmdReset.Text = "Reset"
        Me.Ui_cmdReset.UseVisualStyleBackColor = True
        '
        'Ui_optPendingCCF
        '
        Me.Ui_optPendingCCF.AutoSize = True
        Me.Ui_optPendingCCF.Checked = True
        Me.Ui_optPendingCCF.Location = New System.Drawing.Point(26, 21)
        Me.Ui_optPendingCCF.Name = "Ui_optPendingCCF"
        Me.Ui_optPendingCCF.Size = New System.Drawing.Size(105, 18)
        Me.Ui_optPendingCCF.TabIndex = 1
        Me.Ui_optPendingCCF.TabStop = True
        Me.Ui_optPendingCCF.Text = "Pending CCF"
        Me.Ui_optPendingCCF.UseVisualStyleBackColor = True
        '
        'Ui_lstSelectedCCF
        '
        Me.Ui_lstSelectedCCF.AddWhichConfiguration = Utility.Utility.EnumProjectForms.Margins
        Me.Ui_lstSelectedCCF.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.Ui_lstSelectedCCF.BackColor = System.Drawing.Color.Transparent
        Me.Ui_lstSelectedCCF.disableWhenChecked = False
        Me.Ui_lstSelectedCCF.HeadingLabelName = Nothing
        Me.Ui_lstSelectedCCF.HeadingText = ""
        Me.Ui_lstSelectedCCF.Location = New System.Drawing.Point(26, 45)
        Me.Ui_lstSelectedCCF.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.Ui_lstSelectedCCF.Name = "Ui_lstSelectedCCF"
        Me.Ui_lstSelectedCCF.ShowAddNewButton = False
        Me.Ui_lstSelectedCCF.ShowInverse = True
        Me.Ui_lstSelectedCCF.ShowMagnifierButton = False
        Me.Ui_lstSelectedCCF.ShowNoCheck = False
        Me.Ui_lstSelectedCCF.ShowResetAllButton = False
        Me.Ui_lstSelectedCCF.ShowSelectall = True
        Me.Ui_lstSelectedCCF.Size = New System.Drawing.Size(365, 321)
        Me.Ui_lstSelectedCCF.TabIndex = 3
        Me.Ui_lstSelectedCCF.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'Ui_txtMemberNoSearch
        '
        Me.Ui_txtMemberNoSearch.CustomerCreditLimit = CType(0, Long)
        Me.Ui_txtMemberNoSearch.CustomerID = 0
        Me.Ui_txtMemberNoSearch.CustomerName = Nothing
        Me.Ui_txtMemberNoSearch.DiscountPercentage = 0.0R
        Me.Ui_txtMemberNoSearch.FilterByShopID = 0
        Me.Ui_txtMemberNoSearch.IsShopUser = False
        Me.Ui_txtMemberNoSearch.Location = New System.Drawing.Point(108, 79)
        Me.Ui_txtMemberNoSearch.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_txtMemberNoSearch.MobilePhone = Nothing
        Me.Ui_txtMemberNoSearch.Name = "Ui_txtMemberNoSearch"
        Me.Ui_txtMemberNoSearch.SelectedCustomerShopID = 0
        Me.Ui_txtMemberNoSearch.ShowAddCustomer = False
        Me.Ui_txtMemberNoSearch.ShowOnlyCreditCustomers = False
        Me.Ui_txtMemberNoSearch.Size = New System.Drawing.Size(168, 22)
        Me.Ui_txtMemberNoSearch.TabIndex = 26
        Me.Ui_txtMemberNoSearch.Tag = Nothing
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 14)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Member #"
        '
        'Ui_chkAllSearch
        '
        Me.Ui_chkAllSearch.AutoSize = True
        Me.Ui_chkAllSearch.Location = New System.Drawing.Point(369, 53)
        Me.Ui_chkAllSearch.Name = "Ui_chkAllSearch"
        Me.Ui_chkAllSearch.Size = New System.Drawing.Size(40, 18)
        Me.Ui_chkAllSearch.TabIndex = 24
        Me.Ui_chkAllSearch.Text = "All"
        Me.Ui_chkAllSearch.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(227, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 14)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "-"
        '
        'Ui_txtFromDateSearch
        '
        Me.Ui_txtFromDateSearch.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Ui_txtFromDateSearch.Location = New System.Drawing.Point(108, 53)
        Me.Ui_txtFromDateSearch.Name = "Ui_txtFromDateSearch"
        Me.Ui_txtFromDateSearch.Size = New System.Drawing.Size(110, 22)
        Me.Ui_txtFromDateSearch.TabIndex = 22
        '
        'Ui_txtToDateSearch
        '
        Me.Ui_txtToDateSearch.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Ui_txtToDateSearch.Location = New System.Drawing.Point(251, 53)
        Me.Ui_txtToDateSearch.Name = "Ui_txtToDateSearch"
        Me.Ui_txtToDateSearch.Size = New System.Drawing.Size(110, 22)
        Me.Ui_txtToDateSearch.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 14)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Date Range"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(227, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 14)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "-"
        '
        'Ui_txtERFNoSearchTo
        '
        Me.Ui_txtERFNoSearchTo.Location = New System.Drawing.Point(251, 25)
        Me.Ui_txtERFNoSearchTo.Name = "Ui_txtERFNoSearchTo"
        Me.Ui_txtERFNoSearchTo.Size = New System.Drawing.Size(110, 22)
        Me.Ui_txtERFNoSearchTo.TabIndex = 18
        '
        'Ui_txtERFNoSarchFrom
        '
        Me.Ui_txtERFNoSarchFrom.Location = New System.Drawing.Point(108, 25)
        Me.Ui_txtERFNoSarchFrom.Name = "Ui_txtERFNoSarchFrom"
        Me.Ui_txtERFNoSarchFrom.Size = New System.Drawing.Size(110, 22)
        Me.Ui_txtERFNoSarchFrom.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 14)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "CCF #"
        '
        'TabSearchResults
        '
        Me.TabSearchResults.Controls.Add(Me.GroupBox5)
        Me.TabSearchResults.Controls.Add(Me.GroupBox4)
        Me.TabSearchResults.Location = New System.Drawing.Point(4, 23)
        Me.TabSearchResults.Name = "TabSearchResults"
        Me.TabSearchResults.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSearchResults.Size = New System.Drawing.Size(1020, 534)
        Me.TabSearchResults.TabIndex = 2
        Me.TabSearchResults.Text = "Search Results"
        Me.TabSearchResults.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Ui_grdErfProducts)
        Me.GroupBox5.Controls.Add(Me.UiCtrlGridBar3)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(6, 275)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(1004, 263)
        Me.GroupBox5.TabIndex = 29
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Products"
        '
        'Ui_grdErfProducts
        '
        Me.Ui_grdErfProducts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.Ui_grdErfProducts.DesignTimeLayout = GridEXLayout2
        Me.Ui_grdErfProducts.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.Ui_grdErfProducts.EmptyRows = True
        Me.Ui_grdErfProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Ui_grdErfProducts.GroupByBoxVisible = False
        Me.Ui_grdErfProducts.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.Ui_grdErfProducts.Location = New System.Drawing.Point(2, 52)
        Me.Ui_grdErfProducts.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_grdErfProducts.Name = "Ui_grdErfProducts"
        Me.Ui_grdErfProducts.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.Ui_grdErfProducts.Size = New System.Drawing.Size(996, 205)
        Me.Ui_grdErfProducts.TabIndex = 7
        Me.Ui_grdErfProducts.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.Ui_grdErfProducts.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar3
        '
        Me.UiCtrlGridBar3.Location = New System.Drawing.Point(7, 21)
        Me.UiCtrlGridBar3.MyGrid = Me.Ui_grdErfProducts
        Me.UiCtrlGridBar3.Name = "UiCtrlGridBar3"
        Me.UiCtrlGridBar3.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar3.TabIndex = 6
        Me.UiCtrlGridBar3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Ui_grdERF)
        Me.GroupBox4.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1004, 263)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "CCF's"
        '
        'Ui_grdERF
        '
        Me.Ui_grdERF.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.Ui_grdERF.DesignTimeLayout = GridEXLayout3
        Me.Ui_grdERF.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.Ui_grdERF.EmptyRows = True
        Me.Ui_grdERF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Ui_grdERF.GroupByBoxVisible = False
        Me.Ui_grdERF.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.Ui_grdERF.Location = New System.Drawing.Point(2, 48)
        Me.Ui_grdERF.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_grdERF.Name = "Ui_grdERF"
        Me.Ui_grdERF.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.Ui_grdERF.Size = New System.Drawing.Size(996, 209)
        Me.Ui_grdERF.TabIndex = 7
        Me.Ui_grdERF.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.Ui_grdERF.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(3, 17)
        Me.UiCtrlGridBar1.MyGrid = Me.Ui_grdERF
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(994, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'TabCCFProcessing
        '
        Me.TabCCFProcessing.Controls.Add(Me.GroupBox6)
        Me.TabCCFProcessing.Location = New System.Drawing.Point(4, 23)
        Me.TabCCFProcessing.Name = "TabCCFProcessing"
        Me.TabCCFProcessing.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCCFProcessing.Size = New System.Drawing.Size(1020, 534)
        Me.TabCCFProcessing.TabIndex = 3
        Me.TabCCFProcessing.Text = "CCF Processing"
        Me.TabCCFProcessing.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox10)
        Me.GroupBox6.Controls.Add(Me.GroupBox9)
        Me.GroupBox6.Controls.Add(Me.GroupBox8)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Size = New System.Drawing.Size(1012, 522)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Ui_optRejectedByHO)
        Me.GroupBox10.Controls.Add(Me.Ui_optAcceptedByHOPayBack)
        Me.GroupBox10.Controls.Add(Me.Ui_optAcceptedByHOAlter)
        Me.GroupBox10.Controls.Add(Me.Ui_optAcceptedByShop)
        Me.GroupBox10.Location = New System.Drawing.Point(7, 369)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(174, 144)
        Me.GroupBox10.TabIndex = 34
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Decision"
        '
        'Ui_optRejectedByHO
        '
        Me.Ui_optRejectedByHO.AutoSize = True
        Me.Ui_optRejectedByHO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_optRejectedByHO.Location = New System.Drawing.Point(10, 93)
        Me.Ui_optRejectedByHO.Name = "Ui_optRejectedByHO"
        Me.Ui_optRejectedByHO.Size = New System.Drawing.Size(115, 17)
        Me.Ui_optRejectedByHO.TabIndex = 5
        Me.Ui_optRejectedByHO.Text = "Rejected By HO"
        Me.Ui_optRejectedByHO.UseVisualStyleBackColor = True
        '
        'Ui_optAcceptedByHOPayBack
        '
        Me.Ui_optAcceptedByHOPayBack.AutoSize = True
        Me.Ui_optAcceptedByHOPayBack.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_optAcceptedByHOPayBack.Location = New System.Drawing.Point(10, 69)
        Me.Ui_optAcceptedByHOPayBack.Name = "Ui_optAcceptedByHOPayBack"
        Me.Ui_optAcceptedByHOPayBack.Size = New System.Drawing.Size(165, 17)
        Me.Ui_optAcceptedByHOPayBack.TabIndex = 4
        Me.Ui_optAcceptedByHOPayBack.Text = "Accepted HO (Pay Back)"
        Me.Ui_optAcceptedByHOPayBack.UseVisualStyleBackColor = True
        '
        'Ui_optAcceptedByHOAlter
        '
        Me.Ui_optAcceptedByHOAlter.AutoSize = True
        Me.Ui_optAcceptedByHOAlter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_optAcceptedByHOAlter.Location = New System.Drawing.Point(10, 45)
        Me.Ui_optAcceptedByHOAlter.Name = "Ui_optAcceptedByHOAlter"
        Me.Ui_optAcceptedByHOAlter.Size = New System.Drawing.Size(158, 17)
        Me.Ui_optAcceptedByHOAlter.TabIndex = 3
        Me.Ui_optAcceptedByHOAlter.Text = "Accepted By HO (Alter)"
        Me.Ui_optAcceptedByHOAlter.UseVisualStyleBackColor = True
        '
        'Ui_optAcceptedByShop
        '
        Me.Ui_optAcceptedByShop.AutoSize = True
        Me.Ui_optAcceptedByShop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_optAcceptedByShop.Location = New System.Drawing.Point(10, 21)
        Me.Ui_optAcceptedByShop.Name = "Ui_optAcceptedByShop"
        Me.Ui_optAcceptedByShop.Size = New System.Drawing.Size(129, 17)
        Me.Ui_optAcceptedByShop.TabIndex = 2
        Me.Ui_optAcceptedByShop.Text = "Accepted By Shop"
        Me.Ui_optAcceptedByShop.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label47)
        Me.GroupBox9.Controls.Add(Me.Label46)
        Me.GroupBox9.Controls.Add(Me.Label45)
        Me.GroupBox9.Controls.Add(Me.Label44)
        Me.GroupBox9.Controls.Add(Me.Ui_txtNetPrice)
        Me.GroupBox9.Controls.Add(Me.Ui_txtMemberPercent)
        Me.GroupBox9.Controls.Add(Me.Ui_txtDiscount)
        Me.GroupBox9.Controls.Add(Me.Ui_txtCurrentPrice)
        Me.GroupBox9.Controls.Add(Me.Label43)
        Me.GroupBox9.Controls.Add(Me.Label42)
        Me.GroupBox9.Controls.Add(Me.Ui_txtComments)
        Me.GroupBox9.Controls.Add(Me.Ui_txtDate)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.Label38)
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.Label36)
        Me.GroupBox9.Controls.Add(Me.Label35)
        Me.GroupBox9.Controls.Add(Me.Label34)
        Me.GroupBox9.Controls.Add(Me.Label33)
        Me.GroupBox9.Controls.Add(Me.Ui_txtCloseErfComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtCloseErfDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtDispatchToHoDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtTimeBarredComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtTimeBarredDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtReceiveFromHoDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtPayAtShopComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtPayAtShopDate)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.Label30)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.Ui_txtHoVerifyDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtHoVerifyComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtHoDecisionComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtHoSendBkToShopDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtHoDecisionDate)
        Me.GroupBox9.Controls.Add(Me.Ui_txtHoReceiveDate)
        Me.GroupBox9.Controls.Add(Me.Ui_lblStatus)
        Me.GroupBox9.Controls.Add(Me.Ui_lblIssueDate)
        Me.GroupBox9.Controls.Add(Me.Ui_lblErfNo)
        Me.GroupBox9.Controls.Add(Me.Ui_lblMemberPhone)
        Me.GroupBox9.Controls.Add(Me.Ui_lblMemberAddress)
        Me.GroupBox9.Controls.Add(Me.Ui_lblMemberName)
        Me.GroupBox9.Controls.Add(Me.Ui_lblMemberCode)
        Me.GroupBox9.Controls.Add(Me.Label25)
        Me.GroupBox9.Controls.Add(Me.Label24)
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.Label22)
        Me.GroupBox9.Controls.Add(Me.Label21)
        Me.GroupBox9.Controls.Add(Me.Label20)
        Me.GroupBox9.Controls.Add(Me.Label19)
        Me.GroupBox9.Controls.Add(Me.Ui_txtCustomerComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtProductName)
        Me.GroupBox9.Controls.Add(Me.Ui_txtShopComm)
        Me.GroupBox9.Controls.Add(Me.Ui_txtProductCode)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label18)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Location = New System.Drawing.Point(187, 8)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(818, 505)
        Me.GroupBox9.TabIndex = 33
        Me.GroupBox9.TabStop = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(387, 472)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(29, 14)
        Me.Label47.TabIndex = 93
        Me.Label47.Text = "Net"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(387, 445)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(74, 14)
        Me.Label46.TabIndex = 92
        Me.Label46.Text = "Member %"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(387, 419)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 14)
        Me.Label45.TabIndex = 91
        Me.Label45.Text = "Discounts"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(387, 393)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(84, 14)
        Me.Label44.TabIndex = 90
        Me.Label44.Text = "Curent Price"
        '
        'Ui_txtNetPrice
        '
        Me.Ui_txtNetPrice.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtNetPrice.Location = New System.Drawing.Point(561, 472)
        Me.Ui_txtNetPrice.Name = "Ui_txtNetPrice"
        Me.Ui_txtNetPrice.ReadOnly = True
        Me.Ui_txtNetPrice.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtNetPrice.TabIndex = 89
        '
        'Ui_txtMemberPercent
        '
        Me.Ui_txtMemberPercent.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtMemberPercent.Location = New System.Drawing.Point(561, 445)
        Me.Ui_txtMemberPercent.Name = "Ui_txtMemberPercent"
        Me.Ui_txtMemberPercent.ReadOnly = True
        Me.Ui_txtMemberPercent.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtMemberPercent.TabIndex = 87
        '
        'Ui_txtDiscount
        '
        Me.Ui_txtDiscount.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtDiscount.Location = New System.Drawing.Point(561, 419)
        Me.Ui_txtDiscount.Name = "Ui_txtDiscount"
        Me.Ui_txtDiscount.ReadOnly = True
        Me.Ui_txtDiscount.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtDiscount.TabIndex = 86
        '
        'Ui_txtCurrentPrice
        '
        Me.Ui_txtCurrentPrice.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtCurrentPrice.Location = New System.Drawing.Point(561, 393)
        Me.Ui_txtCurrentPrice.Name = "Ui_txtCurrentPrice"
        Me.Ui_txtCurrentPrice.ReadOnly = True
        Me.Ui_txtCurrentPrice.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtCurrentPrice.TabIndex = 85
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(20, 420)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(74, 14)
        Me.Label43.TabIndex = 84
        Me.Label43.Text = "Comments"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(20, 393)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(37, 14)
        Me.Label42.TabIndex = 83
        Me.Label42.Text = "Date"
        '
        'Ui_txtComments
        '
        Me.Ui_txtComments.Location = New System.Drawing.Point(205, 420)
        Me.Ui_txtComments.Multiline = True
        Me.Ui_txtComments.Name = "Ui_txtComments"
        Me.Ui_txtComments.Size = New System.Drawing.Size(149, 74)
        Me.Ui_txtComments.TabIndex = 82
        '
        'Ui_txtDate
        '
        Me.Ui_txtDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Ui_txtDate.Location = New System.Drawing.Point(205, 393)
        Me.Ui_txtDate.Name = "Ui_txtDate"
        Me.Ui_txtDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtDate.TabIndex = 81
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(387, 359)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(153, 14)
        Me.Label40.TabIndex = 79
        Me.Label40.Text = "Time Barred Comments"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(387, 333)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(116, 14)
        Me.Label39.TabIndex = 78
        Me.Label39.Text = "Time Barred Date"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(387, 308)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(142, 14)
        Me.Label38.TabIndex = 77
        Me.Label38.Text = "Close CCF Comments"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(387, 233)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(128, 14)
        Me.Label37.TabIndex = 76
        Me.Label37.Text = "Dipatch to HO Date"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(387, 258)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(144, 14)
        Me.Label36.TabIndex = 75
        Me.Label36.Text = "Receive from HO Date"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(387, 283)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(105, 14)
        Me.Label35.TabIndex = 74
        Me.Label35.Text = "Close CCF Date"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(387, 208)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(154, 14)
        Me.Label34.TabIndex = 73
        Me.Label34.Text = "Pay at Shop Comments"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(387, 183)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(117, 14)
        Me.Label33.TabIndex = 72
        Me.Label33.Text = "Pay at Shop Date"
        '
        'Ui_txtCloseErfComm
        '
        Me.Ui_txtCloseErfComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtCloseErfComm.Location = New System.Drawing.Point(561, 308)
        Me.Ui_txtCloseErfComm.Name = "Ui_txtCloseErfComm"
        Me.Ui_txtCloseErfComm.ReadOnly = True
        Me.Ui_txtCloseErfComm.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtCloseErfComm.TabIndex = 71
        '
        'Ui_txtCloseErfDate
        '
        Me.Ui_txtCloseErfDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtCloseErfDate.Location = New System.Drawing.Point(561, 283)
        Me.Ui_txtCloseErfDate.Name = "Ui_txtCloseErfDate"
        Me.Ui_txtCloseErfDate.ReadOnly = True
        Me.Ui_txtCloseErfDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtCloseErfDate.TabIndex = 70
        '
        'Ui_txtDispatchToHoDate
        '
        Me.Ui_txtDispatchToHoDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtDispatchToHoDate.Location = New System.Drawing.Point(561, 233)
        Me.Ui_txtDispatchToHoDate.Name = "Ui_txtDispatchToHoDate"
        Me.Ui_txtDispatchToHoDate.ReadOnly = True
        Me.Ui_txtDispatchToHoDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtDispatchToHoDate.TabIndex = 69
        '
        'Ui_txtTimeBarredComm
        '
        Me.Ui_txtTimeBarredComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtTimeBarredComm.Location = New System.Drawing.Point(561, 359)
        Me.Ui_txtTimeBarredComm.Name = "Ui_txtTimeBarredComm"
        Me.Ui_txtTimeBarredComm.ReadOnly = True
        Me.Ui_txtTimeBarredComm.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtTimeBarredComm.TabIndex = 68
        '
        'Ui_txtTimeBarredDate
        '
        Me.Ui_txtTimeBarredDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtTimeBarredDate.Location = New System.Drawing.Point(561, 333)
        Me.Ui_txtTimeBarredDate.Name = "Ui_txtTimeBarredDate"
        Me.Ui_txtTimeBarredDate.ReadOnly = True
        Me.Ui_txtTimeBarredDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtTimeBarredDate.TabIndex = 67
        '
        'Ui_txtReceiveFromHoDate
        '
        Me.Ui_txtReceiveFromHoDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtReceiveFromHoDate.Location = New System.Drawing.Point(561, 258)
        Me.Ui_txtReceiveFromHoDate.Name = "Ui_txtReceiveFromHoDate"
        Me.Ui_txtReceiveFromHoDate.ReadOnly = True
        Me.Ui_txtReceiveFromHoDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtReceiveFromHoDate.TabIndex = 66
        '
        'Ui_txtPayAtShopComm
        '
        Me.Ui_txtPayAtShopComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtPayAtShopComm.Location = New System.Drawing.Point(561, 208)
        Me.Ui_txtPayAtShopComm.Name = "Ui_txtPayAtShopComm"
        Me.Ui_txtPayAtShopComm.ReadOnly = True
        Me.Ui_txtPayAtShopComm.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtPayAtShopComm.TabIndex = 65
        '
        'Ui_txtPayAtShopDate
        '
        Me.Ui_txtPayAtShopDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtPayAtShopDate.Location = New System.Drawing.Point(561, 183)
        Me.Ui_txtPayAtShopDate.Name = "Ui_txtPayAtShopDate"
        Me.Ui_txtPayAtShopDate.ReadOnly = True
        Me.Ui_txtPayAtShopDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtPayAtShopDate.TabIndex = 64
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(20, 308)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(132, 14)
        Me.Label32.TabIndex = 63
        Me.Label32.Text = "Verifying Comments"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(20, 283)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 14)
        Me.Label31.TabIndex = 62
        Me.Label31.Text = "Verification Date"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(20, 258)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(149, 14)
        Me.Label30.TabIndex = 61
        Me.Label30.Text = "Back To Shop From HO"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(20, 233)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(130, 14)
        Me.Label29.TabIndex = 60
        Me.Label29.Text = "Decision Comments"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(20, 208)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(93, 14)
        Me.Label28.TabIndex = 59
        Me.Label28.Text = "Decision Date"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(20, 183)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(97, 14)
        Me.Label27.TabIndex = 58
        Me.Label27.Text = "Receving Date"
        '
        'Ui_txtHoVerifyDate
        '
        Me.Ui_txtHoVerifyDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtHoVerifyDate.Location = New System.Drawing.Point(205, 283)
        Me.Ui_txtHoVerifyDate.Name = "Ui_txtHoVerifyDate"
        Me.Ui_txtHoVerifyDate.ReadOnly = True
        Me.Ui_txtHoVerifyDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtHoVerifyDate.TabIndex = 57
        '
        'Ui_txtHoVerifyComm
        '
        Me.Ui_txtHoVerifyComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtHoVerifyComm.Location = New System.Drawing.Point(205, 308)
        Me.Ui_txtHoVerifyComm.Multiline = True
        Me.Ui_txtHoVerifyComm.Name = "Ui_txtHoVerifyComm"
        Me.Ui_txtHoVerifyComm.ReadOnly = True
        Me.Ui_txtHoVerifyComm.Size = New System.Drawing.Size(149, 73)
        Me.Ui_txtHoVerifyComm.TabIndex = 56
        '
        'Ui_txtHoDecisionComm
        '
        Me.Ui_txtHoDecisionComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtHoDecisionComm.Location = New System.Drawing.Point(205, 233)
        Me.Ui_txtHoDecisionComm.Name = "Ui_txtHoDecisionComm"
        Me.Ui_txtHoDecisionComm.ReadOnly = True
        Me.Ui_txtHoDecisionComm.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtHoDecisionComm.TabIndex = 55
        '
        'Ui_txtHoSendBkToShopDate
        '
        Me.Ui_txtHoSendBkToShopDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtHoSendBkToShopDate.Location = New System.Drawing.Point(205, 258)
        Me.Ui_txtHoSendBkToShopDate.Name = "Ui_txtHoSendBkToShopDate"
        Me.Ui_txtHoSendBkToShopDate.ReadOnly = True
        Me.Ui_txtHoSendBkToShopDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtHoSendBkToShopDate.TabIndex = 54
        '
        'Ui_txtHoDecisionDate
        '
        Me.Ui_txtHoDecisionDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtHoDecisionDate.Location = New System.Drawing.Point(205, 208)
        Me.Ui_txtHoDecisionDate.Name = "Ui_txtHoDecisionDate"
        Me.Ui_txtHoDecisionDate.ReadOnly = True
        Me.Ui_txtHoDecisionDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtHoDecisionDate.TabIndex = 53
        '
        'Ui_txtHoReceiveDate
        '
        Me.Ui_txtHoReceiveDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtHoReceiveDate.Location = New System.Drawing.Point(205, 183)
        Me.Ui_txtHoReceiveDate.Name = "Ui_txtHoReceiveDate"
        Me.Ui_txtHoReceiveDate.ReadOnly = True
        Me.Ui_txtHoReceiveDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtHoReceiveDate.TabIndex = 52
        '
        'Ui_lblStatus
        '
        Me.Ui_lblStatus.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblStatus.Location = New System.Drawing.Point(205, 125)
        Me.Ui_lblStatus.Name = "Ui_lblStatus"
        Me.Ui_lblStatus.ReadOnly = True
        Me.Ui_lblStatus.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblStatus.TabIndex = 50
        '
        'Ui_lblIssueDate
        '
        Me.Ui_lblIssueDate.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblIssueDate.Location = New System.Drawing.Point(205, 100)
        Me.Ui_lblIssueDate.Name = "Ui_lblIssueDate"
        Me.Ui_lblIssueDate.ReadOnly = True
        Me.Ui_lblIssueDate.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblIssueDate.TabIndex = 49
        '
        'Ui_lblErfNo
        '
        Me.Ui_lblErfNo.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblErfNo.Location = New System.Drawing.Point(205, 75)
        Me.Ui_lblErfNo.Name = "Ui_lblErfNo"
        Me.Ui_lblErfNo.ReadOnly = True
        Me.Ui_lblErfNo.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblErfNo.TabIndex = 48
        '
        'Ui_lblMemberPhone
        '
        Me.Ui_lblMemberPhone.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblMemberPhone.Location = New System.Drawing.Point(561, 150)
        Me.Ui_lblMemberPhone.Name = "Ui_lblMemberPhone"
        Me.Ui_lblMemberPhone.ReadOnly = True
        Me.Ui_lblMemberPhone.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblMemberPhone.TabIndex = 47
        '
        'Ui_lblMemberAddress
        '
        Me.Ui_lblMemberAddress.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblMemberAddress.Location = New System.Drawing.Point(561, 125)
        Me.Ui_lblMemberAddress.Name = "Ui_lblMemberAddress"
        Me.Ui_lblMemberAddress.ReadOnly = True
        Me.Ui_lblMemberAddress.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblMemberAddress.TabIndex = 46
        '
        'Ui_lblMemberName
        '
        Me.Ui_lblMemberName.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblMemberName.Location = New System.Drawing.Point(561, 100)
        Me.Ui_lblMemberName.Name = "Ui_lblMemberName"
        Me.Ui_lblMemberName.ReadOnly = True
        Me.Ui_lblMemberName.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblMemberName.TabIndex = 45
        '
        'Ui_lblMemberCode
        '
        Me.Ui_lblMemberCode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_lblMemberCode.Location = New System.Drawing.Point(561, 75)
        Me.Ui_lblMemberCode.Name = "Ui_lblMemberCode"
        Me.Ui_lblMemberCode.ReadOnly = True
        Me.Ui_lblMemberCode.Size = New System.Drawing.Size(149, 22)
        Me.Ui_lblMemberCode.TabIndex = 44
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(387, 150)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 14)
        Me.Label25.TabIndex = 43
        Me.Label25.Text = "Phone"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(387, 125)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(58, 14)
        Me.Label24.TabIndex = 42
        Me.Label24.Text = "Address"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(387, 100)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(97, 14)
        Me.Label23.TabIndex = 41
        Me.Label23.Text = "Member Name"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(387, 75)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(94, 14)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "Member Code"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(20, 125)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 14)
        Me.Label21.TabIndex = 39
        Me.Label21.Text = "Status"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(20, 100)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 14)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Issue Date"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(20, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 14)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "CCF #"
        '
        'Ui_txtCustomerComm
        '
        Me.Ui_txtCustomerComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtCustomerComm.Location = New System.Drawing.Point(561, 41)
        Me.Ui_txtCustomerComm.Name = "Ui_txtCustomerComm"
        Me.Ui_txtCustomerComm.ReadOnly = True
        Me.Ui_txtCustomerComm.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtCustomerComm.TabIndex = 35
        '
        'Ui_txtProductName
        '
        Me.Ui_txtProductName.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtProductName.Location = New System.Drawing.Point(561, 16)
        Me.Ui_txtProductName.Name = "Ui_txtProductName"
        Me.Ui_txtProductName.ReadOnly = True
        Me.Ui_txtProductName.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtProductName.TabIndex = 34
        '
        'Ui_txtShopComm
        '
        Me.Ui_txtShopComm.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtShopComm.Location = New System.Drawing.Point(205, 41)
        Me.Ui_txtShopComm.Name = "Ui_txtShopComm"
        Me.Ui_txtShopComm.ReadOnly = True
        Me.Ui_txtShopComm.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtShopComm.TabIndex = 33
        '
        'Ui_txtProductCode
        '
        Me.Ui_txtProductCode.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Ui_txtProductCode.Location = New System.Drawing.Point(205, 16)
        Me.Ui_txtProductCode.Name = "Ui_txtProductCode"
        Me.Ui_txtProductCode.ReadOnly = True
        Me.Ui_txtProductCode.Size = New System.Drawing.Size(149, 22)
        Me.Ui_txtProductCode.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(387, 41)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(139, 14)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Customer Comments"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(387, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 14)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Product Name"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(20, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(154, 14)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Shopkeeper Comments"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(20, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(92, 14)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Product Code"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(20, 60)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(722, 14)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "-----------------------------------------------------------------------------------------------------------------------------------------------"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(20, 169)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(722, 14)
        Me.Label26.TabIndex = 51
        Me.Label26.Text = "-----------------------------------------------------------------------------------------------------------------------------------------------"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(20, 378)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(722, 14)
        Me.Label41.TabIndex = 80
        Me.Label41.Text = "-----------------------------------------------------------------------------------------------------------------------------------------------"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Ui_cmdVerify)
        Me.GroupBox8.Controls.Add(Me.Ui_cmdSendToShop)
        Me.GroupBox8.Controls.Add(Me.Ui_cmdDecidedAtHO)
        Me.GroupBox8.Controls.Add(Me.Ui_cmdReceiveAtHO)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 206)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(174, 157)
        Me.GroupBox8.TabIndex = 33
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "HO Proccess"
        '
        'Ui_cmdVerify
        '
        Me.Ui_cmdVerify.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdVerify.Location = New System.Drawing.Point(16, 116)
        Me.Ui_cmdVerify.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdVerify.Name = "Ui_cmdVerify"
        Me.Ui_cmdVerify.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdVerify.TabIndex = 31
        Me.Ui_cmdVerify.Text = "Verify CCF"
        Me.Ui_cmdVerify.UseVisualStyleBackColor = True
        '
        'Ui_cmdSendToShop
        '
        Me.Ui_cmdSendToShop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdSendToShop.Location = New System.Drawing.Point(16, 83)
        Me.Ui_cmdSendToShop.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdSendToShop.Name = "Ui_cmdSendToShop"
        Me.Ui_cmdSendToShop.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdSendToShop.TabIndex = 30
        Me.Ui_cmdSendToShop.Text = "Sent to Shop"
        Me.Ui_cmdSendToShop.UseVisualStyleBackColor = True
        '
        'Ui_cmdDecidedAtHO
        '
        Me.Ui_cmdDecidedAtHO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdDecidedAtHO.Location = New System.Drawing.Point(16, 50)
        Me.Ui_cmdDecidedAtHO.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdDecidedAtHO.Name = "Ui_cmdDecidedAtHO"
        Me.Ui_cmdDecidedAtHO.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdDecidedAtHO.TabIndex = 28
        Me.Ui_cmdDecidedAtHO.Text = "Decided @ HO"
        Me.Ui_cmdDecidedAtHO.UseVisualStyleBackColor = True
        '
        'Ui_cmdReceiveAtHO
        '
        Me.Ui_cmdReceiveAtHO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdReceiveAtHO.Location = New System.Drawing.Point(16, 17)
        Me.Ui_cmdReceiveAtHO.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdReceiveAtHO.Name = "Ui_cmdReceiveAtHO"
        Me.Ui_cmdReceiveAtHO.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdReceiveAtHO.TabIndex = 29
        Me.Ui_cmdReceiveAtHO.Text = "Received @ HO"
        Me.Ui_cmdReceiveAtHO.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Ui_cmdTimeBarred)
        Me.GroupBox7.Controls.Add(Me.Ui_cmdCloseERF)
        Me.GroupBox7.Controls.Add(Me.Ui_cmdReceiveFromHO)
        Me.GroupBox7.Controls.Add(Me.Ui_cmdDispatchToHO)
        Me.GroupBox7.Controls.Add(Me.Ui_cmdPayAtShop)
        Me.GroupBox7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(174, 193)
        Me.GroupBox7.TabIndex = 27
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Shop Proccess"
        '
        'Ui_cmdTimeBarred
        '
        Me.Ui_cmdTimeBarred.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdTimeBarred.Location = New System.Drawing.Point(16, 151)
        Me.Ui_cmdTimeBarred.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdTimeBarred.Name = "Ui_cmdTimeBarred"
        Me.Ui_cmdTimeBarred.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdTimeBarred.TabIndex = 32
        Me.Ui_cmdTimeBarred.Text = "Time Barred"
        Me.Ui_cmdTimeBarred.UseVisualStyleBackColor = True
        '
        'Ui_cmdCloseERF
        '
        Me.Ui_cmdCloseERF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdCloseERF.Location = New System.Drawing.Point(16, 118)
        Me.Ui_cmdCloseERF.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdCloseERF.Name = "Ui_cmdCloseERF"
        Me.Ui_cmdCloseERF.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdCloseERF.TabIndex = 31
        Me.Ui_cmdCloseERF.Text = "Close CCF"
        Me.Ui_cmdCloseERF.UseVisualStyleBackColor = True
        '
        'Ui_cmdReceiveFromHO
        '
        Me.Ui_cmdReceiveFromHO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdReceiveFromHO.Location = New System.Drawing.Point(16, 85)
        Me.Ui_cmdReceiveFromHO.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdReceiveFromHO.Name = "Ui_cmdReceiveFromHO"
        Me.Ui_cmdReceiveFromHO.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdReceiveFromHO.TabIndex = 30
        Me.Ui_cmdReceiveFromHO.Text = "Receive From HO"
        Me.Ui_cmdReceiveFromHO.UseVisualStyleBackColor = True
        '
        'Ui_cmdDispatchToHO
        '
        Me.Ui_cmdDispatchToHO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdDispatchToHO.Location = New System.Drawing.Point(16, 52)
        Me.Ui_cmdDispatchToHO.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdDispatchToHO.Name = "Ui_cmdDispatchToHO"
        Me.Ui_cmdDispatchToHO.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdDispatchToHO.TabIndex = 28
        Me.Ui_cmdDispatchToHO.Text = "Dispatch to HO"
        Me.Ui_cmdDispatchToHO.UseVisualStyleBackColor = True
        '
        'Ui_cmdPayAtShop
        '
        Me.Ui_cmdPayAtShop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ui_cmdPayAtShop.Location = New System.Drawing.Point(16, 19)
        Me.Ui_cmdPayAtShop.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Ui_cmdPayAtShop.Name = "Ui_cmdPayAtShop"
        Me.Ui_cmdPayAtShop.Size = New System.Drawing.Size(146, 34)
        Me.Ui_cmdPayAtShop.TabIndex = 29
        Me.Ui_cmdPayAtShop.Text = "Pay to Customer @ Shop"
        Me.Ui_cmdPayAtShop.UseVisualStyleBackColor = True
        '
        'uictrlButtonPanels
        '
        Me.uictrlButtonPanels.Controls.Add(Me.btnExit)
        Me.uictrlButtonPanels.Controls.Add(Me.btnFirst)
        Me.uictrlButtonPanels.Controls.Add(Me.btnCancel)
        Me.uictrlButtonPanels.Controls.Add(Me.btnPrevious)
        Me.uictrlButtonPanels.Controls.Add(Me.btnDelete)
        Me.uictrlButtonPanels.Controls.Add(Me.btnNext)
        Me.uictrlButtonPanels.Controls.Add(Me.btnUpdate)
        Me.uictrlButtonPanels.Controls.Add(Me.btnLast)
        Me.uictrlButtonPanels.Controls.Add(Me.btnSave)
        Me.uictrlButtonPanels.Controls.Add(Me.btnNew)
        Me.uictrlButtonPanels.Location = New System.Drawing.Point(0, 556)
        Me.uictrlButtonPanels.Margin = New System.Windows.Forms.Padding(0)
        Me.uictrlButtonPanels.Name = "uictrlButtonPanels"
        Me.uictrlButtonPanels.Size = New System.Drawing.Size(1030, 50)
        Me.uictrlButtonPanels.TabIndex = 7
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(950, 0)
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
        'frmCustomerClaims
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.uictrlButtonPanels)
        Me.Controls.Add(Me.TabCustomerClaims)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomerClaims"
        Me.Text = "Customer Claims"
        Me.TabCustomerClaims.ResumeLayout(False)
        Me.TabPageNewCustomerClaims.ResumeLayout(False)
        Me.grdResult.ResumeLayout(False)
        Me.grdResult.PerformLayout()
        CType(Me.Ui_grdNewERF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageCCFSearch.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabSearchResults.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.Ui_grdErfProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Ui_grdERF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCCFProcessing.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.uictrlButtonPanels.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
