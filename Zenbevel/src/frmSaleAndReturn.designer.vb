Partial Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaleAndReturn))
        Me.TabSaleAndReturn = New System.Windows.Forms.TabControl()
        Me.TabPgSaleAndReturn = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlGridSettings = New System.Windows.Forms.Panel()
        Me.lnkHideGridSettings = New System.Windows.Forms.LinkLabel()
        Me.btnResetGridSettings = New System.Windows.Forms.Button()
        Me.btnSaveGridSettings = New System.Windows.Forms.Button()
        Me.pnlLoaders = New System.Windows.Forms.Panel()
        Me.lnkHideLoader = New System.Windows.Forms.LinkLabel()
        Me.btnSalesLoader = New System.Windows.Forms.Button()
        Me.grpSTRLoader = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me.grpDateTime = New System.Windows.Forms.GroupBox()
        Me.dtSaleTime = New System.Windows.Forms.DateTimePicker()
        Me.dtSaleDate = New System.Windows.Forms.DateTimePicker()
        Me.grpInvoice = New System.Windows.Forms.GroupBox()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.lblCash = New System.Windows.Forms.Label()
        Me.txtBalance = New System.Windows.Forms.TextBox()
        Me.txtCash = New System.Windows.Forms.TextBox()
        Me.grpCustomerMember = New System.Windows.Forms.GroupBox()
        Me.lblCurrentReceivable = New System.Windows.Forms.Label()
        Me.lblCreditLimit = New System.Windows.Forms.Label()
        Me.txtCurrentReceivale = New System.Windows.Forms.TextBox()
        Me.txtCreditLimit = New System.Windows.Forms.TextBox()
        Me.txtCustomerName = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.lblCopies = New System.Windows.Forms.Label()
        Me.txtNoofCopies = New System.Windows.Forms.TextBox()
        Me.btnSearchInvoice = New System.Windows.Forms.Button()
        Me.chkPrintInvoice = New System.Windows.Forms.CheckBox()
        Me.grpComments = New System.Windows.Forms.GroupBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.grpPaymentMode = New System.Windows.Forms.GroupBox()
        Me.ddlCreditCard = New System.Windows.Forms.ComboBox()
        Me.optCreditCard = New System.Windows.Forms.RadioButton()
        Me.optCashCredit = New System.Windows.Forms.RadioButton()
        Me.optCredit = New System.Windows.Forms.RadioButton()
        Me.optCash = New System.Windows.Forms.RadioButton()
        Me.grpInvoiceHolding = New System.Windows.Forms.GroupBox()
        Me.btnIHLast = New System.Windows.Forms.Button()
        Me.btnIHNext = New System.Windows.Forms.Button()
        Me.btnIHPrevious = New System.Windows.Forms.Button()
        Me.btnIHFirst = New System.Windows.Forms.Button()
        Me.btnIHCancel = New System.Windows.Forms.Button()
        Me.btnHold = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.lnkReCalculate = New System.Windows.Forms.LinkLabel()
        Me.chkCPDiscount = New System.Windows.Forms.CheckBox()
        Me.txtVAT = New System.Windows.Forms.TextBox()
        Me.lblVAT = New System.Windows.Forms.Label()
        Me.lblCustomerDiscount = New System.Windows.Forms.Label()
        Me.chkMarketDiscount = New System.Windows.Forms.CheckBox()
        Me.txtNetTotal = New System.Windows.Forms.TextBox()
        Me.txtAdjustment = New System.Windows.Forms.TextBox()
        Me.lblNetGrossTotal = New System.Windows.Forms.Label()
        Me.txtNetGrossTotal = New System.Windows.Forms.TextBox()
        Me.lblNetTotal = New System.Windows.Forms.Label()
        Me.txtCustomerDiscount = New System.Windows.Forms.TextBox()
        Me.lblAdjustment = New System.Windows.Forms.Label()
        Me.txtMarketingDiscount = New System.Windows.Forms.TextBox()
        Me.lblGrossTotal = New System.Windows.Forms.Label()
        Me.txtGrossTotal = New System.Windows.Forms.TextBox()
        Me.grpProductSKU = New System.Windows.Forms.GroupBox()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.chkShowPicture = New System.Windows.Forms.CheckBox()
        Me.chkHold = New System.Windows.Forms.CheckBox()
        Me.txtProductQty = New System.Windows.Forms.TextBox()
        Me.grpSalePerson = New System.Windows.Forms.GroupBox()
        Me.txtEmployeeName = New System.Windows.Forms.TextBox()
        Me.grpInvoiceNo = New System.Windows.Forms.GroupBox()
        Me.txtPOSInvoiceNo = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.grdSaleReturn = New Janus.Windows.GridEX.GridEX()
        Me.TabPgSearch = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.dtpSearchTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpSearchFrom = New System.Windows.Forms.DateTimePicker()
        Me.grpProductCode = New System.Windows.Forms.GroupBox()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.txtSearchInvoiceNo = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSummaryInvoice = New System.Windows.Forms.CheckBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLastInv = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.mscCustomerDisplay = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.PrintTextControl = New System.Drawing.Printing.PrintDocument()
        Me.CashDrawerSerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.btnTouchScreen = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lnkLoader = New System.Windows.Forms.LinkLabel()
        Me.pnlNumericbtns = New System.Windows.Forms.FlowLayoutPanel()
        Me.txtNumValue = New System.Windows.Forms.TextBox()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn00 = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnDot = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pnlNumPad = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnBS = New System.Windows.Forms.Button()
        Me.btnEnter = New System.Windows.Forms.Button()
        Me.lnkSaveGridStructure = New System.Windows.Forms.LinkLabel()
        Me.pnlNotes = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnNote1 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnNote2 = New System.Windows.Forms.Button()
        Me.btnNote3 = New System.Windows.Forms.Button()
        Me.btnNote4 = New System.Windows.Forms.Button()
        Me.btnNote5 = New System.Windows.Forms.Button()
        Me.btnNote6 = New System.Windows.Forms.Button()
        Me.btnNote7 = New System.Windows.Forms.Button()
        Me.btnNote8 = New System.Windows.Forms.Button()
        Me.btnNote9 = New System.Windows.Forms.Button()
        Me.btnNote10 = New System.Windows.Forms.Button()
        Me.btnHelpForKeys = New System.Windows.Forms.Button()
        Me.BW_Crpt2005 = New System.ComponentModel.BackgroundWorker()
        Me.txtSTRNo = New Zenbevel.uiCtrlSTRCode()
        Me.txtCustomer = New Zenbevel.uiCtrlCustomerCode()
        Me.UiCtrlScreenLock1 = New Zenbevel.uiCtrlScreenLock()
        Me.txtProductCode = New Zenbevel.uiCtrlProductCode()
        Me.txtEmployeeCode = New Zenbevel.uiCtrlEmployeeCode()
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode()
        Me.TabSaleAndReturn.SuspendLayout()
        Me.TabPgSaleAndReturn.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlGridSettings.SuspendLayout()
        Me.pnlLoaders.SuspendLayout()
        Me.grpSTRLoader.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDateTime.SuspendLayout()
        Me.grpInvoice.SuspendLayout()
        Me.grpCustomerMember.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        Me.grpComments.SuspendLayout()
        Me.grpPaymentMode.SuspendLayout()
        Me.grpInvoiceHolding.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.grpProductSKU.SuspendLayout()
        Me.grpSalePerson.SuspendLayout()
        Me.grpInvoiceNo.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.grdSaleReturn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgSearch.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox17.SuspendLayout()
        Me.grpProductCode.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlNumericbtns.SuspendLayout()
        Me.pnlNumPad.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.pnlNotes.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSaleAndReturn
        '
        Me.TabSaleAndReturn.Controls.Add(Me.TabPgSaleAndReturn)
        Me.TabSaleAndReturn.Controls.Add(Me.TabPgSearch)
        Me.TabSaleAndReturn.Location = New System.Drawing.Point(0, 0)
        Me.TabSaleAndReturn.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSaleAndReturn.Name = "TabSaleAndReturn"
        Me.TabSaleAndReturn.Padding = New System.Drawing.Point(0, 0)
        Me.TabSaleAndReturn.SelectedIndex = 0
        Me.TabSaleAndReturn.Size = New System.Drawing.Size(1028, 553)
        Me.TabSaleAndReturn.TabIndex = 0
        Me.TabSaleAndReturn.TabStop = False
        '
        'TabPgSaleAndReturn
        '
        Me.TabPgSaleAndReturn.Controls.Add(Me.GroupBox1)
        Me.TabPgSaleAndReturn.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSaleAndReturn.Name = "TabPgSaleAndReturn"
        Me.TabPgSaleAndReturn.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSaleAndReturn.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgSaleAndReturn.TabIndex = 0
        Me.TabPgSaleAndReturn.Text = "Sales and Returns"
        Me.TabPgSaleAndReturn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnlGridSettings)
        Me.GroupBox1.Controls.Add(Me.pnlLoaders)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel2)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Controls.Add(Me.picTitle)
        Me.GroupBox1.Controls.Add(Me.grpDateTime)
        Me.GroupBox1.Controls.Add(Me.grpInvoice)
        Me.GroupBox1.Controls.Add(Me.grpCustomerMember)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.GroupBox15)
        Me.GroupBox1.Controls.Add(Me.grpComments)
        Me.GroupBox1.Controls.Add(Me.grpPaymentMode)
        Me.GroupBox1.Controls.Add(Me.grpInvoiceHolding)
        Me.GroupBox1.Controls.Add(Me.GroupBox10)
        Me.GroupBox1.Controls.Add(Me.grpProductSKU)
        Me.GroupBox1.Controls.Add(Me.grpSalePerson)
        Me.GroupBox1.Controls.Add(Me.grpInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 512)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'pnlGridSettings
        '
        Me.pnlGridSettings.Controls.Add(Me.lnkHideGridSettings)
        Me.pnlGridSettings.Controls.Add(Me.btnResetGridSettings)
        Me.pnlGridSettings.Controls.Add(Me.btnSaveGridSettings)
        Me.pnlGridSettings.Location = New System.Drawing.Point(729, 0)
        Me.pnlGridSettings.Name = "pnlGridSettings"
        Me.pnlGridSettings.Size = New System.Drawing.Size(268, 155)
        Me.pnlGridSettings.TabIndex = 55
        Me.pnlGridSettings.Visible = False
        '
        'lnkHideGridSettings
        '
        Me.lnkHideGridSettings.AutoSize = True
        Me.lnkHideGridSettings.Location = New System.Drawing.Point(210, 9)
        Me.lnkHideGridSettings.Name = "lnkHideGridSettings"
        Me.lnkHideGridSettings.Size = New System.Drawing.Size(50, 13)
        Me.lnkHideGridSettings.TabIndex = 55
        Me.lnkHideGridSettings.TabStop = True
        Me.lnkHideGridSettings.Text = "<<< Hide"
        '
        'btnResetGridSettings
        '
        Me.btnResetGridSettings.Location = New System.Drawing.Point(106, 10)
        Me.btnResetGridSettings.Name = "btnResetGridSettings"
        Me.btnResetGridSettings.Size = New System.Drawing.Size(90, 36)
        Me.btnResetGridSettings.TabIndex = 0
        Me.btnResetGridSettings.Text = "Reset Default Settings"
        Me.btnResetGridSettings.UseVisualStyleBackColor = True
        '
        'btnSaveGridSettings
        '
        Me.btnSaveGridSettings.Location = New System.Drawing.Point(10, 10)
        Me.btnSaveGridSettings.Name = "btnSaveGridSettings"
        Me.btnSaveGridSettings.Size = New System.Drawing.Size(90, 36)
        Me.btnSaveGridSettings.TabIndex = 0
        Me.btnSaveGridSettings.Text = "Save Current Settings"
        Me.btnSaveGridSettings.UseVisualStyleBackColor = True
        '
        'pnlLoaders
        '
        Me.pnlLoaders.Controls.Add(Me.lnkHideLoader)
        Me.pnlLoaders.Controls.Add(Me.btnSalesLoader)
        Me.pnlLoaders.Controls.Add(Me.grpSTRLoader)
        Me.pnlLoaders.Location = New System.Drawing.Point(729, 0)
        Me.pnlLoaders.Name = "pnlLoaders"
        Me.pnlLoaders.Size = New System.Drawing.Size(268, 155)
        Me.pnlLoaders.TabIndex = 24
        Me.pnlLoaders.Visible = False
        '
        'lnkHideLoader
        '
        Me.lnkHideLoader.AutoSize = True
        Me.lnkHideLoader.Location = New System.Drawing.Point(212, 9)
        Me.lnkHideLoader.Name = "lnkHideLoader"
        Me.lnkHideLoader.Size = New System.Drawing.Size(50, 13)
        Me.lnkHideLoader.TabIndex = 54
        Me.lnkHideLoader.TabStop = True
        Me.lnkHideLoader.Text = "<<< Hide"
        '
        'btnSalesLoader
        '
        Me.btnSalesLoader.Location = New System.Drawing.Point(8, 3)
        Me.btnSalesLoader.Name = "btnSalesLoader"
        Me.btnSalesLoader.Size = New System.Drawing.Size(134, 24)
        Me.btnSalesLoader.TabIndex = 52
        Me.btnSalesLoader.Text = "Load Sales"
        Me.btnSalesLoader.UseVisualStyleBackColor = True
        '
        'grpSTRLoader
        '
        Me.grpSTRLoader.Controls.Add(Me.txtSTRNo)
        Me.grpSTRLoader.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSTRLoader.Location = New System.Drawing.Point(11, 33)
        Me.grpSTRLoader.Name = "grpSTRLoader"
        Me.grpSTRLoader.Size = New System.Drawing.Size(131, 39)
        Me.grpSTRLoader.TabIndex = 6
        Me.grpSTRLoader.TabStop = False
        Me.grpSTRLoader.Text = "STR Loader"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.Button27)
        Me.FlowLayoutPanel4.Controls.Add(Me.Button38)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(647, 0)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(74, 83)
        Me.FlowLayoutPanel4.TabIndex = 50
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(3, 3)
        Me.Button27.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(60, 38)
        Me.Button27.TabIndex = 50
        Me.Button27.Text = "<<"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(3, 44)
        Me.Button38.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(60, 38)
        Me.Button38.TabIndex = 51
        Me.Button38.Text = ">>"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Button17)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button18)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button19)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button20)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button21)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button22)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button23)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button24)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button25)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button26)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button28)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button29)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button30)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button31)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button32)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button33)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button34)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button35)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button36)
        Me.FlowLayoutPanel2.Controls.Add(Me.Button37)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(6, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(656, 83)
        Me.FlowLayoutPanel2.TabIndex = 49
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(3, 3)
        Me.Button17.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(60, 38)
        Me.Button17.TabIndex = 0
        Me.Button17.Text = "Buton1"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(67, 3)
        Me.Button18.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(60, 38)
        Me.Button18.TabIndex = 0
        Me.Button18.Text = "Button1"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(131, 3)
        Me.Button19.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(60, 38)
        Me.Button19.TabIndex = 0
        Me.Button19.Text = "Button1"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(195, 3)
        Me.Button20.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(60, 38)
        Me.Button20.TabIndex = 0
        Me.Button20.Text = "Button1"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(259, 3)
        Me.Button21.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 38)
        Me.Button21.TabIndex = 0
        Me.Button21.Text = "Button1"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(323, 3)
        Me.Button22.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(60, 38)
        Me.Button22.TabIndex = 0
        Me.Button22.Text = "Button1"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(387, 3)
        Me.Button23.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(60, 38)
        Me.Button23.TabIndex = 0
        Me.Button23.Text = "Button1"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(451, 3)
        Me.Button24.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(60, 38)
        Me.Button24.TabIndex = 0
        Me.Button24.Text = "Button1"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(515, 3)
        Me.Button25.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(60, 38)
        Me.Button25.TabIndex = 0
        Me.Button25.Text = "Button1"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(579, 3)
        Me.Button26.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(60, 38)
        Me.Button26.TabIndex = 0
        Me.Button26.Text = "Button1"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(3, 44)
        Me.Button28.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(60, 38)
        Me.Button28.TabIndex = 0
        Me.Button28.Text = "Button1"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(67, 44)
        Me.Button29.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(60, 38)
        Me.Button29.TabIndex = 0
        Me.Button29.Text = "Button1"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(131, 44)
        Me.Button30.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(60, 38)
        Me.Button30.TabIndex = 0
        Me.Button30.Text = "Button1"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(195, 44)
        Me.Button31.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(60, 38)
        Me.Button31.TabIndex = 0
        Me.Button31.Text = "Button1"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(259, 44)
        Me.Button32.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(60, 38)
        Me.Button32.TabIndex = 0
        Me.Button32.Text = "Button1"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(323, 44)
        Me.Button33.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(60, 38)
        Me.Button33.TabIndex = 0
        Me.Button33.Text = "Button1"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(387, 44)
        Me.Button34.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(60, 38)
        Me.Button34.TabIndex = 0
        Me.Button34.Text = "Button1"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(451, 44)
        Me.Button35.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(60, 38)
        Me.Button35.TabIndex = 0
        Me.Button35.Text = "Button1"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(515, 44)
        Me.Button36.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(60, 38)
        Me.Button36.TabIndex = 0
        Me.Button36.Text = "Button1"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(579, 44)
        Me.Button37.Margin = New System.Windows.Forms.Padding(3, 3, 1, 0)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(60, 38)
        Me.Button37.TabIndex = 0
        Me.Button37.Text = "Button1"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Button1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button4)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button5)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button6)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button7)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button8)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button9)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button10)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button11)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button12)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(729, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(268, 155)
        Me.FlowLayoutPanel1.TabIndex = 49
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 43)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "<<"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(69, 3)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 43)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Button1"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(135, 3)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 43)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Button1"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(201, 3)
        Me.Button4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 43)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "Button1"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(3, 49)
        Me.Button5.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 43)
        Me.Button5.TabIndex = 0
        Me.Button5.Text = "Button1"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(69, 49)
        Me.Button6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 43)
        Me.Button6.TabIndex = 0
        Me.Button6.Text = "Button1"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(135, 49)
        Me.Button7.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 43)
        Me.Button7.TabIndex = 0
        Me.Button7.Text = "Button1"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(201, 49)
        Me.Button8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 43)
        Me.Button8.TabIndex = 0
        Me.Button8.Text = "Button1"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(3, 95)
        Me.Button9.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 43)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "Button1"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(69, 95)
        Me.Button10.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 43)
        Me.Button10.TabIndex = 0
        Me.Button10.Text = "Button1"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(135, 95)
        Me.Button11.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(60, 43)
        Me.Button11.TabIndex = 0
        Me.Button11.Text = "Button1"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(201, 95)
        Me.Button12.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 43)
        Me.Button12.TabIndex = 0
        Me.Button12.Text = ">>"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'picTitle
        '
        Me.picTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTitle.Location = New System.Drawing.Point(6, 10)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(712, 55)
        Me.picTitle.TabIndex = 45
        Me.picTitle.TabStop = False
        '
        'grpDateTime
        '
        Me.grpDateTime.Controls.Add(Me.dtSaleTime)
        Me.grpDateTime.Controls.Add(Me.dtSaleDate)
        Me.grpDateTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDateTime.Location = New System.Drawing.Point(508, 121)
        Me.grpDateTime.Name = "grpDateTime"
        Me.grpDateTime.Size = New System.Drawing.Size(210, 39)
        Me.grpDateTime.TabIndex = 17
        Me.grpDateTime.TabStop = False
        Me.grpDateTime.Text = "Date/Time"
        '
        'dtSaleTime
        '
        Me.dtSaleTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtSaleTime.Location = New System.Drawing.Point(113, 15)
        Me.dtSaleTime.Name = "dtSaleTime"
        Me.dtSaleTime.Size = New System.Drawing.Size(90, 20)
        Me.dtSaleTime.TabIndex = 19
        Me.dtSaleTime.TabStop = False
        '
        'dtSaleDate
        '
        Me.dtSaleDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSaleDate.Location = New System.Drawing.Point(6, 15)
        Me.dtSaleDate.Name = "dtSaleDate"
        Me.dtSaleDate.Size = New System.Drawing.Size(100, 20)
        Me.dtSaleDate.TabIndex = 18
        Me.dtSaleDate.TabStop = False
        '
        'grpInvoice
        '
        Me.grpInvoice.Controls.Add(Me.lblBalance)
        Me.grpInvoice.Controls.Add(Me.lblCash)
        Me.grpInvoice.Controls.Add(Me.txtBalance)
        Me.grpInvoice.Controls.Add(Me.txtCash)
        Me.grpInvoice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoice.Location = New System.Drawing.Point(729, 420)
        Me.grpInvoice.Name = "grpInvoice"
        Me.grpInvoice.Size = New System.Drawing.Size(258, 86)
        Me.grpInvoice.TabIndex = 12
        Me.grpInvoice.TabStop = False
        '
        'lblBalance
        '
        Me.lblBalance.Location = New System.Drawing.Point(6, 55)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(89, 15)
        Me.lblBalance.TabIndex = 16
        Me.lblBalance.Text = "Balance"
        '
        'lblCash
        '
        Me.lblCash.Location = New System.Drawing.Point(6, 19)
        Me.lblCash.Name = "lblCash"
        Me.lblCash.Size = New System.Drawing.Size(89, 15)
        Me.lblCash.TabIndex = 14
        Me.lblCash.Text = "C&ash"
        '
        'txtBalance
        '
        Me.txtBalance.Location = New System.Drawing.Point(101, 51)
        Me.txtBalance.MaxLength = 10
        Me.txtBalance.Name = "txtBalance"
        Me.txtBalance.Size = New System.Drawing.Size(145, 20)
        Me.txtBalance.TabIndex = 17
        Me.txtBalance.Tag = "ReadOnly"
        Me.txtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCash
        '
        Me.txtCash.Location = New System.Drawing.Point(101, 15)
        Me.txtCash.MaxLength = 10
        Me.txtCash.Name = "txtCash"
        Me.txtCash.Size = New System.Drawing.Size(145, 20)
        Me.txtCash.TabIndex = 15
        Me.txtCash.Tag = ""
        Me.txtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpCustomerMember
        '
        Me.grpCustomerMember.Controls.Add(Me.lblCurrentReceivable)
        Me.grpCustomerMember.Controls.Add(Me.lblCreditLimit)
        Me.grpCustomerMember.Controls.Add(Me.txtCurrentReceivale)
        Me.grpCustomerMember.Controls.Add(Me.txtCreditLimit)
        Me.grpCustomerMember.Controls.Add(Me.txtCustomer)
        Me.grpCustomerMember.Controls.Add(Me.txtCustomerName)
        Me.grpCustomerMember.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerMember.Location = New System.Drawing.Point(220, 81)
        Me.grpCustomerMember.Name = "grpCustomerMember"
        Me.grpCustomerMember.Size = New System.Drawing.Size(498, 39)
        Me.grpCustomerMember.TabIndex = 4
        Me.grpCustomerMember.TabStop = False
        Me.grpCustomerMember.Text = "Customer/Member"
        '
        'lblCurrentReceivable
        '
        Me.lblCurrentReceivable.Location = New System.Drawing.Point(362, 18)
        Me.lblCurrentReceivable.Name = "lblCurrentReceivable"
        Me.lblCurrentReceivable.Size = New System.Drawing.Size(62, 15)
        Me.lblCurrentReceivable.TabIndex = 9
        Me.lblCurrentReceivable.Text = "Receivable"
        '
        'lblCreditLimit
        '
        Me.lblCreditLimit.Location = New System.Drawing.Point(224, 18)
        Me.lblCreditLimit.Name = "lblCreditLimit"
        Me.lblCreditLimit.Size = New System.Drawing.Size(59, 15)
        Me.lblCreditLimit.TabIndex = 7
        Me.lblCreditLimit.Text = "Credit Limit"
        '
        'txtCurrentReceivale
        '
        Me.txtCurrentReceivale.Location = New System.Drawing.Point(425, 15)
        Me.txtCurrentReceivale.MaxLength = 10
        Me.txtCurrentReceivale.Name = "txtCurrentReceivale"
        Me.txtCurrentReceivale.Size = New System.Drawing.Size(69, 20)
        Me.txtCurrentReceivale.TabIndex = 10
        Me.txtCurrentReceivale.TabStop = False
        Me.txtCurrentReceivale.Tag = "ReadOnly"
        Me.txtCurrentReceivale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCreditLimit
        '
        Me.txtCreditLimit.Location = New System.Drawing.Point(289, 15)
        Me.txtCreditLimit.MaxLength = 10
        Me.txtCreditLimit.Name = "txtCreditLimit"
        Me.txtCreditLimit.Size = New System.Drawing.Size(69, 20)
        Me.txtCreditLimit.TabIndex = 8
        Me.txtCreditLimit.TabStop = False
        Me.txtCreditLimit.Tag = "ReadOnly"
        Me.txtCreditLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(93, 15)
        Me.txtCustomerName.MaxLength = 50
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(131, 20)
        Me.txtCustomerName.TabIndex = 6
        Me.txtCustomerName.TabStop = False
        Me.txtCustomerName.Tag = "ReadOnly"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(729, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(254, 141)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 42
        Me.PictureBox1.TabStop = False
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.UiCtrlScreenLock1)
        Me.GroupBox15.Controls.Add(Me.lblCopies)
        Me.GroupBox15.Controls.Add(Me.txtNoofCopies)
        Me.GroupBox15.Controls.Add(Me.btnSearchInvoice)
        Me.GroupBox15.Controls.Add(Me.chkPrintInvoice)
        Me.GroupBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox15.Location = New System.Drawing.Point(571, 420)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(147, 85)
        Me.GroupBox15.TabIndex = 9
        Me.GroupBox15.TabStop = False
        '
        'lblCopies
        '
        Me.lblCopies.Location = New System.Drawing.Point(6, 20)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(89, 15)
        Me.lblCopies.TabIndex = 51
        Me.lblCopies.Text = "No. Of Copies"
        '
        'txtNoofCopies
        '
        Me.txtNoofCopies.BackColor = System.Drawing.SystemColors.HotTrack
        Me.txtNoofCopies.Location = New System.Drawing.Point(109, 18)
        Me.txtNoofCopies.MaxLength = 3
        Me.txtNoofCopies.Name = "txtNoofCopies"
        Me.txtNoofCopies.Size = New System.Drawing.Size(32, 20)
        Me.txtNoofCopies.TabIndex = 52
        Me.txtNoofCopies.TabStop = False
        Me.txtNoofCopies.Tag = "IsRequired"
        '
        'btnSearchInvoice
        '
        Me.btnSearchInvoice.Location = New System.Drawing.Point(6, 44)
        Me.btnSearchInvoice.Name = "btnSearchInvoice"
        Me.btnSearchInvoice.Size = New System.Drawing.Size(68, 37)
        Me.btnSearchInvoice.TabIndex = 53
        Me.btnSearchInvoice.TabStop = False
        Me.btnSearchInvoice.Tag = ""
        Me.btnSearchInvoice.Text = "Search In&voice"
        Me.btnSearchInvoice.UseVisualStyleBackColor = True
        '
        'chkPrintInvoice
        '
        Me.chkPrintInvoice.AutoSize = True
        Me.chkPrintInvoice.Location = New System.Drawing.Point(6, 0)
        Me.chkPrintInvoice.Name = "chkPrintInvoice"
        Me.chkPrintInvoice.Size = New System.Drawing.Size(85, 17)
        Me.chkPrintInvoice.TabIndex = 50
        Me.chkPrintInvoice.TabStop = False
        Me.chkPrintInvoice.Text = "Print Invoice"
        Me.chkPrintInvoice.UseVisualStyleBackColor = True
        '
        'grpComments
        '
        Me.grpComments.Controls.Add(Me.txtComments)
        Me.grpComments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpComments.Location = New System.Drawing.Point(356, 420)
        Me.grpComments.Name = "grpComments"
        Me.grpComments.Size = New System.Drawing.Size(209, 86)
        Me.grpComments.TabIndex = 48
        Me.grpComments.TabStop = False
        Me.grpComments.Text = "Com&ments"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(6, 14)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(197, 66)
        Me.txtComments.TabIndex = 49
        '
        'grpPaymentMode
        '
        Me.grpPaymentMode.Controls.Add(Me.ddlCreditCard)
        Me.grpPaymentMode.Controls.Add(Me.optCreditCard)
        Me.grpPaymentMode.Controls.Add(Me.optCashCredit)
        Me.grpPaymentMode.Controls.Add(Me.optCredit)
        Me.grpPaymentMode.Controls.Add(Me.optCash)
        Me.grpPaymentMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpPaymentMode.Location = New System.Drawing.Point(139, 420)
        Me.grpPaymentMode.Name = "grpPaymentMode"
        Me.grpPaymentMode.Size = New System.Drawing.Size(211, 85)
        Me.grpPaymentMode.TabIndex = 26
        Me.grpPaymentMode.TabStop = False
        Me.grpPaymentMode.Text = "Payment Mode"
        '
        'ddlCreditCard
        '
        Me.ddlCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCreditCard.Enabled = False
        Me.ddlCreditCard.FormattingEnabled = True
        Me.ddlCreditCard.Location = New System.Drawing.Point(109, 57)
        Me.ddlCreditCard.Name = "ddlCreditCard"
        Me.ddlCreditCard.Size = New System.Drawing.Size(97, 21)
        Me.ddlCreditCard.TabIndex = 32
        '
        'optCreditCard
        '
        Me.optCreditCard.Location = New System.Drawing.Point(9, 61)
        Me.optCreditCard.Margin = New System.Windows.Forms.Padding(0)
        Me.optCreditCard.Name = "optCreditCard"
        Me.optCreditCard.Size = New System.Drawing.Size(98, 17)
        Me.optCreditCard.TabIndex = 30
        Me.optCreditCard.TabStop = True
        Me.optCreditCard.Text = "Credi&t Card"
        Me.optCreditCard.UseVisualStyleBackColor = True
        '
        'optCashCredit
        '
        Me.optCashCredit.Location = New System.Drawing.Point(9, 37)
        Me.optCashCredit.Margin = New System.Windows.Forms.Padding(0)
        Me.optCashCredit.Name = "optCashCredit"
        Me.optCashCredit.Size = New System.Drawing.Size(116, 17)
        Me.optCashCredit.TabIndex = 29
        Me.optCashCredit.TabStop = True
        Me.optCashCredit.Text = "Cash && Credit"
        Me.optCashCredit.UseVisualStyleBackColor = True
        '
        'optCredit
        '
        Me.optCredit.Enabled = False
        Me.optCredit.Location = New System.Drawing.Point(109, 15)
        Me.optCredit.Margin = New System.Windows.Forms.Padding(0)
        Me.optCredit.Name = "optCredit"
        Me.optCredit.Size = New System.Drawing.Size(98, 17)
        Me.optCredit.TabIndex = 28
        Me.optCredit.TabStop = True
        Me.optCredit.Text = "Cr&edit"
        Me.optCredit.UseVisualStyleBackColor = True
        '
        'optCash
        '
        Me.optCash.Checked = True
        Me.optCash.Location = New System.Drawing.Point(9, 15)
        Me.optCash.Margin = New System.Windows.Forms.Padding(0)
        Me.optCash.Name = "optCash"
        Me.optCash.Size = New System.Drawing.Size(98, 17)
        Me.optCash.TabIndex = 27
        Me.optCash.TabStop = True
        Me.optCash.Text = "Cas&h"
        Me.optCash.UseVisualStyleBackColor = True
        '
        'grpInvoiceHolding
        '
        Me.grpInvoiceHolding.Controls.Add(Me.btnIHLast)
        Me.grpInvoiceHolding.Controls.Add(Me.btnIHNext)
        Me.grpInvoiceHolding.Controls.Add(Me.btnIHPrevious)
        Me.grpInvoiceHolding.Controls.Add(Me.btnIHFirst)
        Me.grpInvoiceHolding.Controls.Add(Me.btnIHCancel)
        Me.grpInvoiceHolding.Controls.Add(Me.btnHold)
        Me.grpInvoiceHolding.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoiceHolding.Location = New System.Drawing.Point(6, 420)
        Me.grpInvoiceHolding.Name = "grpInvoiceHolding"
        Me.grpInvoiceHolding.Size = New System.Drawing.Size(127, 85)
        Me.grpInvoiceHolding.TabIndex = 19
        Me.grpInvoiceHolding.TabStop = False
        Me.grpInvoiceHolding.Text = "Invoice Holding"
        '
        'btnIHLast
        '
        Me.btnIHLast.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnIHLast.Enabled = False
        Me.btnIHLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIHLast.Location = New System.Drawing.Point(88, 15)
        Me.btnIHLast.Name = "btnIHLast"
        Me.btnIHLast.Size = New System.Drawing.Size(31, 25)
        Me.btnIHLast.TabIndex = 24
        Me.btnIHLast.Tag = "HideText"
        Me.btnIHLast.Text = ">>"
        Me.btnIHLast.UseVisualStyleBackColor = True
        '
        'btnIHNext
        '
        Me.btnIHNext.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnIHNext.Enabled = False
        Me.btnIHNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIHNext.Location = New System.Drawing.Point(65, 15)
        Me.btnIHNext.Name = "btnIHNext"
        Me.btnIHNext.Size = New System.Drawing.Size(23, 25)
        Me.btnIHNext.TabIndex = 23
        Me.btnIHNext.Tag = "HideText"
        Me.btnIHNext.Text = ">"
        Me.btnIHNext.UseVisualStyleBackColor = True
        '
        'btnIHPrevious
        '
        Me.btnIHPrevious.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnIHPrevious.Enabled = False
        Me.btnIHPrevious.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIHPrevious.Location = New System.Drawing.Point(41, 15)
        Me.btnIHPrevious.Name = "btnIHPrevious"
        Me.btnIHPrevious.Size = New System.Drawing.Size(23, 25)
        Me.btnIHPrevious.TabIndex = 22
        Me.btnIHPrevious.Tag = "HideText"
        Me.btnIHPrevious.Text = "<"
        Me.btnIHPrevious.UseVisualStyleBackColor = True
        '
        'btnIHFirst
        '
        Me.btnIHFirst.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnIHFirst.Enabled = False
        Me.btnIHFirst.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIHFirst.Location = New System.Drawing.Point(10, 15)
        Me.btnIHFirst.Name = "btnIHFirst"
        Me.btnIHFirst.Size = New System.Drawing.Size(31, 25)
        Me.btnIHFirst.TabIndex = 21
        Me.btnIHFirst.Tag = "HideText"
        Me.btnIHFirst.Text = "<<"
        Me.btnIHFirst.UseVisualStyleBackColor = True
        '
        'btnIHCancel
        '
        Me.btnIHCancel.Enabled = False
        Me.btnIHCancel.Location = New System.Drawing.Point(66, 44)
        Me.btnIHCancel.Name = "btnIHCancel"
        Me.btnIHCancel.Size = New System.Drawing.Size(54, 37)
        Me.btnIHCancel.TabIndex = 25
        Me.btnIHCancel.Tag = ""
        Me.btnIHCancel.Text = "Cancel"
        Me.btnIHCancel.UseVisualStyleBackColor = True
        '
        'btnHold
        '
        Me.btnHold.Enabled = False
        Me.btnHold.Location = New System.Drawing.Point(10, 44)
        Me.btnHold.Name = "btnHold"
        Me.btnHold.Size = New System.Drawing.Size(54, 37)
        Me.btnHold.TabIndex = 20
        Me.btnHold.Tag = ""
        Me.btnHold.Text = "H&old"
        Me.btnHold.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.lnkReCalculate)
        Me.GroupBox10.Controls.Add(Me.chkCPDiscount)
        Me.GroupBox10.Controls.Add(Me.txtVAT)
        Me.GroupBox10.Controls.Add(Me.lblVAT)
        Me.GroupBox10.Controls.Add(Me.lblCustomerDiscount)
        Me.GroupBox10.Controls.Add(Me.chkMarketDiscount)
        Me.GroupBox10.Controls.Add(Me.txtNetTotal)
        Me.GroupBox10.Controls.Add(Me.txtAdjustment)
        Me.GroupBox10.Controls.Add(Me.lblNetGrossTotal)
        Me.GroupBox10.Controls.Add(Me.txtNetGrossTotal)
        Me.GroupBox10.Controls.Add(Me.lblNetTotal)
        Me.GroupBox10.Controls.Add(Me.txtCustomerDiscount)
        Me.GroupBox10.Controls.Add(Me.lblAdjustment)
        Me.GroupBox10.Controls.Add(Me.txtMarketingDiscount)
        Me.GroupBox10.Controls.Add(Me.lblGrossTotal)
        Me.GroupBox10.Controls.Add(Me.txtGrossTotal)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(729, 154)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(258, 260)
        Me.GroupBox10.TabIndex = 33
        Me.GroupBox10.TabStop = False
        '
        'lnkReCalculate
        '
        Me.lnkReCalculate.AutoSize = True
        Me.lnkReCalculate.Location = New System.Drawing.Point(35, 143)
        Me.lnkReCalculate.Name = "lnkReCalculate"
        Me.lnkReCalculate.Size = New System.Drawing.Size(68, 13)
        Me.lnkReCalculate.TabIndex = 15
        Me.lnkReCalculate.TabStop = True
        Me.lnkReCalculate.Text = "Re-Calculate"
        '
        'chkCPDiscount
        '
        Me.chkCPDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCPDiscount.Location = New System.Drawing.Point(6, 168)
        Me.chkCPDiscount.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCPDiscount.Name = "chkCPDiscount"
        Me.chkCPDiscount.Size = New System.Drawing.Size(98, 17)
        Me.chkCPDiscount.TabIndex = 12
        Me.chkCPDiscount.Text = "Cut-Piece Dist"
        Me.chkCPDiscount.UseVisualStyleBackColor = True
        '
        'txtVAT
        '
        Me.txtVAT.Location = New System.Drawing.Point(107, 140)
        Me.txtVAT.MaxLength = 10
        Me.txtVAT.Name = "txtVAT"
        Me.txtVAT.Size = New System.Drawing.Size(145, 20)
        Me.txtVAT.TabIndex = 11
        Me.txtVAT.Tag = "ReadOnly"
        Me.txtVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVAT
        '
        Me.lblVAT.Location = New System.Drawing.Point(6, 143)
        Me.lblVAT.Name = "lblVAT"
        Me.lblVAT.Size = New System.Drawing.Size(98, 15)
        Me.lblVAT.TabIndex = 10
        Me.lblVAT.Text = "VAT"
        '
        'lblCustomerDiscount
        '
        Me.lblCustomerDiscount.Location = New System.Drawing.Point(6, 41)
        Me.lblCustomerDiscount.Name = "lblCustomerDiscount"
        Me.lblCustomerDiscount.Size = New System.Drawing.Size(97, 15)
        Me.lblCustomerDiscount.TabIndex = 2
        Me.lblCustomerDiscount.Text = "Customer Discount"
        '
        'chkMarketDiscount
        '
        Me.chkMarketDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMarketDiscount.Location = New System.Drawing.Point(4, 65)
        Me.chkMarketDiscount.Name = "chkMarketDiscount"
        Me.chkMarketDiscount.Size = New System.Drawing.Size(100, 17)
        Me.chkMarketDiscount.TabIndex = 4
        Me.chkMarketDiscount.Text = "M&kt Discount"
        Me.chkMarketDiscount.UseVisualStyleBackColor = True
        '
        'txtNetTotal
        '
        Me.txtNetTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNetTotal.Location = New System.Drawing.Point(8, 191)
        Me.txtNetTotal.MaxLength = 10
        Me.txtNetTotal.Multiline = True
        Me.txtNetTotal.Name = "txtNetTotal"
        Me.txtNetTotal.Size = New System.Drawing.Size(242, 62)
        Me.txtNetTotal.TabIndex = 14
        Me.txtNetTotal.Tag = "ReadOnly"
        Me.txtNetTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAdjustment
        '
        Me.txtAdjustment.Location = New System.Drawing.Point(107, 116)
        Me.txtAdjustment.MaxLength = 10
        Me.txtAdjustment.Name = "txtAdjustment"
        Me.txtAdjustment.Size = New System.Drawing.Size(145, 20)
        Me.txtAdjustment.TabIndex = 9
        Me.txtAdjustment.Tag = ""
        Me.txtAdjustment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNetGrossTotal
        '
        Me.lblNetGrossTotal.Location = New System.Drawing.Point(6, 93)
        Me.lblNetGrossTotal.Name = "lblNetGrossTotal"
        Me.lblNetGrossTotal.Size = New System.Drawing.Size(89, 15)
        Me.lblNetGrossTotal.TabIndex = 6
        Me.lblNetGrossTotal.Text = "Net Gross Total"
        '
        'txtNetGrossTotal
        '
        Me.txtNetGrossTotal.Location = New System.Drawing.Point(107, 90)
        Me.txtNetGrossTotal.MaxLength = 10
        Me.txtNetGrossTotal.Name = "txtNetGrossTotal"
        Me.txtNetGrossTotal.Size = New System.Drawing.Size(145, 20)
        Me.txtNetGrossTotal.TabIndex = 7
        Me.txtNetGrossTotal.Tag = "ReadOnly"
        Me.txtNetGrossTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNetTotal
        '
        Me.lblNetTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetTotal.Location = New System.Drawing.Point(101, 163)
        Me.lblNetTotal.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNetTotal.Name = "lblNetTotal"
        Me.lblNetTotal.Size = New System.Drawing.Size(145, 25)
        Me.lblNetTotal.TabIndex = 13
        Me.lblNetTotal.Text = "Net Total"
        Me.lblNetTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustomerDiscount
        '
        Me.txtCustomerDiscount.Location = New System.Drawing.Point(107, 38)
        Me.txtCustomerDiscount.MaxLength = 10
        Me.txtCustomerDiscount.Name = "txtCustomerDiscount"
        Me.txtCustomerDiscount.Size = New System.Drawing.Size(145, 20)
        Me.txtCustomerDiscount.TabIndex = 3
        Me.txtCustomerDiscount.Tag = "ReadOnly"
        Me.txtCustomerDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAdjustment
        '
        Me.lblAdjustment.Location = New System.Drawing.Point(6, 119)
        Me.lblAdjustment.Name = "lblAdjustment"
        Me.lblAdjustment.Size = New System.Drawing.Size(98, 15)
        Me.lblAdjustment.TabIndex = 8
        Me.lblAdjustment.Text = "Ad&justment"
        '
        'txtMarketingDiscount
        '
        Me.txtMarketingDiscount.Location = New System.Drawing.Point(107, 63)
        Me.txtMarketingDiscount.MaxLength = 10
        Me.txtMarketingDiscount.Name = "txtMarketingDiscount"
        Me.txtMarketingDiscount.Size = New System.Drawing.Size(145, 20)
        Me.txtMarketingDiscount.TabIndex = 5
        Me.txtMarketingDiscount.Tag = "ReadOnly"
        Me.txtMarketingDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGrossTotal
        '
        Me.lblGrossTotal.Location = New System.Drawing.Point(6, 16)
        Me.lblGrossTotal.Name = "lblGrossTotal"
        Me.lblGrossTotal.Size = New System.Drawing.Size(89, 15)
        Me.lblGrossTotal.TabIndex = 0
        Me.lblGrossTotal.Text = "Gross Total"
        '
        'txtGrossTotal
        '
        Me.txtGrossTotal.Location = New System.Drawing.Point(107, 13)
        Me.txtGrossTotal.MaxLength = 10
        Me.txtGrossTotal.Name = "txtGrossTotal"
        Me.txtGrossTotal.Size = New System.Drawing.Size(145, 20)
        Me.txtGrossTotal.TabIndex = 1
        Me.txtGrossTotal.Tag = "ReadOnly"
        Me.txtGrossTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpProductSKU
        '
        Me.grpProductSKU.Controls.Add(Me.btnReturn)
        Me.grpProductSKU.Controls.Add(Me.chkShowPicture)
        Me.grpProductSKU.Controls.Add(Me.chkHold)
        Me.grpProductSKU.Controls.Add(Me.txtProductCode)
        Me.grpProductSKU.Controls.Add(Me.txtProductQty)
        Me.grpProductSKU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductSKU.Location = New System.Drawing.Point(6, 121)
        Me.grpProductSKU.Name = "grpProductSKU"
        Me.grpProductSKU.Size = New System.Drawing.Size(402, 39)
        Me.grpProductSKU.TabIndex = 11
        Me.grpProductSKU.TabStop = False
        Me.grpProductSKU.Text = "Qty/ Product (SKU)"
        '
        'btnReturn
        '
        Me.btnReturn.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnReturn.Location = New System.Drawing.Point(350, 10)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(47, 25)
        Me.btnReturn.TabIndex = 16
        Me.btnReturn.TabStop = False
        Me.btnReturn.Tag = ""
        Me.btnReturn.Text = "&Return"
        Me.btnReturn.UseVisualStyleBackColor = False
        '
        'chkShowPicture
        '
        Me.chkShowPicture.AutoSize = True
        Me.chkShowPicture.Location = New System.Drawing.Point(265, 17)
        Me.chkShowPicture.Name = "chkShowPicture"
        Me.chkShowPicture.Size = New System.Drawing.Size(74, 17)
        Me.chkShowPicture.TabIndex = 15
        Me.chkShowPicture.TabStop = False
        Me.chkShowPicture.Text = "Show Pic."
        Me.chkShowPicture.UseVisualStyleBackColor = True
        '
        'chkHold
        '
        Me.chkHold.AutoSize = True
        Me.chkHold.Location = New System.Drawing.Point(210, 17)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Size = New System.Drawing.Size(48, 17)
        Me.chkHold.TabIndex = 14
        Me.chkHold.TabStop = False
        Me.chkHold.Text = "Hold"
        Me.chkHold.UseVisualStyleBackColor = True
        '
        'txtProductQty
        '
        Me.txtProductQty.Location = New System.Drawing.Point(10, 15)
        Me.txtProductQty.MaxLength = 5
        Me.txtProductQty.Name = "txtProductQty"
        Me.txtProductQty.Size = New System.Drawing.Size(52, 20)
        Me.txtProductQty.TabIndex = 12
        Me.txtProductQty.Tag = "IsRequired"
        Me.txtProductQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpSalePerson
        '
        Me.grpSalePerson.Controls.Add(Me.txtEmployeeName)
        Me.grpSalePerson.Controls.Add(Me.txtEmployeeCode)
        Me.grpSalePerson.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSalePerson.Location = New System.Drawing.Point(6, 81)
        Me.grpSalePerson.Name = "grpSalePerson"
        Me.grpSalePerson.Size = New System.Drawing.Size(208, 39)
        Me.grpSalePerson.TabIndex = 1
        Me.grpSalePerson.TabStop = False
        Me.grpSalePerson.Text = "Sale &Person"
        '
        'txtEmployeeName
        '
        Me.txtEmployeeName.Location = New System.Drawing.Point(88, 15)
        Me.txtEmployeeName.MaxLength = 50
        Me.txtEmployeeName.Name = "txtEmployeeName"
        Me.txtEmployeeName.Size = New System.Drawing.Size(116, 20)
        Me.txtEmployeeName.TabIndex = 3
        Me.txtEmployeeName.Tag = "ReadOnly"
        '
        'grpInvoiceNo
        '
        Me.grpInvoiceNo.Controls.Add(Me.txtPOSInvoiceNo)
        Me.grpInvoiceNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpInvoiceNo.Location = New System.Drawing.Point(423, 121)
        Me.grpInvoiceNo.Name = "grpInvoiceNo"
        Me.grpInvoiceNo.Size = New System.Drawing.Size(80, 39)
        Me.grpInvoiceNo.TabIndex = 15
        Me.grpInvoiceNo.TabStop = False
        Me.grpInvoiceNo.Text = "Sale ID"
        '
        'txtPOSInvoiceNo
        '
        Me.txtPOSInvoiceNo.Location = New System.Drawing.Point(6, 15)
        Me.txtPOSInvoiceNo.MaxLength = 5
        Me.txtPOSInvoiceNo.Name = "txtPOSInvoiceNo"
        Me.txtPOSInvoiceNo.Size = New System.Drawing.Size(69, 20)
        Me.txtPOSInvoiceNo.TabIndex = 16
        Me.txtPOSInvoiceNo.TabStop = False
        Me.txtPOSInvoiceNo.Tag = "ReadOnly"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.grdSaleReturn)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(6, 155)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(715, 259)
        Me.GroupBox6.TabIndex = 21
        Me.GroupBox6.TabStop = False
        '
        'grdSaleReturn
        '
        Me.grdSaleReturn.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdSaleReturn.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSaleReturn.EmptyRows = True
        Me.grdSaleReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSaleReturn.GroupByBoxVisible = False
        Me.grdSaleReturn.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdSaleReturn.Location = New System.Drawing.Point(10, 11)
        Me.grdSaleReturn.Name = "grdSaleReturn"
        Me.grdSaleReturn.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdSaleReturn.Size = New System.Drawing.Size(702, 242)
        Me.grdSaleReturn.TabIndex = 22
        Me.grdSaleReturn.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdSaleReturn.TabStop = False
        '
        'TabPgSearch
        '
        Me.TabPgSearch.Controls.Add(Me.GroupBox3)
        Me.TabPgSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSearch.Name = "TabPgSearch"
        Me.TabPgSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSearch.Size = New System.Drawing.Size(1020, 527)
        Me.TabPgSearch.TabIndex = 1
        Me.TabPgSearch.Text = "Search"
        Me.TabPgSearch.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnSearch)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.GroupBox14)
        Me.GroupBox3.Controls.Add(Me.GroupBox17)
        Me.GroupBox3.Controls.Add(Me.grpProductCode)
        Me.GroupBox3.Controls.Add(Me.GroupBox18)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1002, 512)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(679, 17)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(91, 37)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.TabStop = False
        Me.btnSearch.Tag = ""
        Me.btnSearch.Text = "Search In&voice"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(503, 26)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(170, 24)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "All POS"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.GridEX1)
        Me.GroupBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox14.Location = New System.Drawing.Point(6, 56)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(990, 450)
        Me.GroupBox14.TabIndex = 4
        Me.GroupBox14.TabStop = False
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX1.EmptyRows = True
        Me.GridEX1.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNewRecord
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(10, 15)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Size = New System.Drawing.Size(974, 429)
        Me.GridEX1.TabIndex = 0
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.GridEX1.TabStop = False
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.dtpSearchTo)
        Me.GroupBox17.Controls.Add(Me.dtpSearchFrom)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(282, 11)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(215, 39)
        Me.GroupBox17.TabIndex = 1
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "From / To Date"
        '
        'dtpSearchTo
        '
        Me.dtpSearchTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSearchTo.Location = New System.Drawing.Point(112, 15)
        Me.dtpSearchTo.Name = "dtpSearchTo"
        Me.dtpSearchTo.Size = New System.Drawing.Size(100, 20)
        Me.dtpSearchTo.TabIndex = 1
        '
        'dtpSearchFrom
        '
        Me.dtpSearchFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSearchFrom.Location = New System.Drawing.Point(6, 15)
        Me.dtpSearchFrom.Name = "dtpSearchFrom"
        Me.dtpSearchFrom.Size = New System.Drawing.Size(100, 20)
        Me.dtpSearchFrom.TabIndex = 0
        '
        'grpProductCode
        '
        Me.grpProductCode.Controls.Add(Me.UiCtrlProductCode1)
        Me.grpProductCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProductCode.Location = New System.Drawing.Point(6, 11)
        Me.grpProductCode.Name = "grpProductCode"
        Me.grpProductCode.Size = New System.Drawing.Size(148, 39)
        Me.grpProductCode.TabIndex = 0
        Me.grpProductCode.TabStop = False
        Me.grpProductCode.Text = "Product Code"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.txtSearchInvoiceNo)
        Me.GroupBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox18.Location = New System.Drawing.Point(160, 11)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(117, 39)
        Me.GroupBox18.TabIndex = 0
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Sale ID"
        '
        'txtSearchInvoiceNo
        '
        Me.txtSearchInvoiceNo.Location = New System.Drawing.Point(10, 15)
        Me.txtSearchInvoiceNo.MaxLength = 10
        Me.txtSearchInvoiceNo.Name = "txtSearchInvoiceNo"
        Me.txtSearchInvoiceNo.Size = New System.Drawing.Size(101, 20)
        Me.txtSearchInvoiceNo.TabIndex = 0
        Me.txtSearchInvoiceNo.Tag = "IsRequired"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkSummaryInvoice)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnLastInv)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 556)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
        '
        'chkSummaryInvoice
        '
        Me.chkSummaryInvoice.AutoSize = True
        Me.chkSummaryInvoice.Location = New System.Drawing.Point(798, 30)
        Me.chkSummaryInvoice.Name = "chkSummaryInvoice"
        Me.chkSummaryInvoice.Size = New System.Drawing.Size(107, 17)
        Me.chkSummaryInvoice.TabIndex = 63
        Me.chkSummaryInvoice.TabStop = False
        Me.chkSummaryInvoice.Text = "Summary Invoice"
        Me.chkSummaryInvoice.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(911, 3)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnPrint.TabIndex = 57
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.Text = " "
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 58
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 3)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 59
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 56
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 60
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 55
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 61
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 3)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 54
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLastInv
        '
        Me.btnLastInv.FlatAppearance.BorderSize = 0
        Me.btnLastInv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLastInv.Image = My.Resources.Resources.last_invoice1
        Me.btnLastInv.Location = New System.Drawing.Point(228, 3)
        Me.btnLastInv.Name = "btnLastInv"
        Me.btnLastInv.Size = New System.Drawing.Size(48, 48)
        Me.btnLastInv.TabIndex = 62
        Me.btnLastInv.TabStop = False
        Me.btnLastInv.Tag = "HideText"
        Me.btnLastInv.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 3)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 62
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 3)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 5
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'mscCustomerDisplay
        '
        Me.mscCustomerDisplay.PortName = "COM0"
        '
        'SerialPort1
        '
        Me.SerialPort1.PortName = "COM0"
        '
        'PrintTextControl
        '
        Me.PrintTextControl.DocumentName = "Invoice Text Print"
        '
        'CashDrawerSerialPort
        '
        Me.CashDrawerSerialPort.PortName = "COM0"
        '
        'btnTouchScreen
        '
        Me.btnTouchScreen.Location = New System.Drawing.Point(913, -2)
        Me.btnTouchScreen.Name = "btnTouchScreen"
        Me.btnTouchScreen.Size = New System.Drawing.Size(89, 22)
        Me.btnTouchScreen.TabIndex = 51
        Me.btnTouchScreen.TabStop = False
        Me.btnTouchScreen.Text = "Change View"
        Me.btnTouchScreen.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lnkLoader
        '
        Me.lnkLoader.AutoSize = True
        Me.lnkLoader.Location = New System.Drawing.Point(752, 4)
        Me.lnkLoader.Name = "lnkLoader"
        Me.lnkLoader.Size = New System.Drawing.Size(66, 13)
        Me.lnkLoader.TabIndex = 53
        Me.lnkLoader.TabStop = True
        Me.lnkLoader.Text = "Loaders >>>"
        '
        'pnlNumericbtns
        '
        Me.pnlNumericbtns.Controls.Add(Me.txtNumValue)
        Me.pnlNumericbtns.Controls.Add(Me.btn7)
        Me.pnlNumericbtns.Controls.Add(Me.btn8)
        Me.pnlNumericbtns.Controls.Add(Me.btn9)
        Me.pnlNumericbtns.Controls.Add(Me.btn4)
        Me.pnlNumericbtns.Controls.Add(Me.btn5)
        Me.pnlNumericbtns.Controls.Add(Me.btn6)
        Me.pnlNumericbtns.Controls.Add(Me.btn1)
        Me.pnlNumericbtns.Controls.Add(Me.btn2)
        Me.pnlNumericbtns.Controls.Add(Me.btn3)
        Me.pnlNumericbtns.Controls.Add(Me.btn00)
        Me.pnlNumericbtns.Controls.Add(Me.btn0)
        Me.pnlNumericbtns.Controls.Add(Me.btnDot)
        Me.pnlNumericbtns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNumericbtns.Location = New System.Drawing.Point(3, 3)
        Me.pnlNumericbtns.Name = "pnlNumericbtns"
        Me.pnlNumericbtns.Size = New System.Drawing.Size(162, 190)
        Me.pnlNumericbtns.TabIndex = 51
        '
        'txtNumValue
        '
        Me.txtNumValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumValue.Location = New System.Drawing.Point(0, 4)
        Me.txtNumValue.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.txtNumValue.Name = "txtNumValue"
        Me.txtNumValue.ReadOnly = True
        Me.txtNumValue.Size = New System.Drawing.Size(162, 30)
        Me.txtNumValue.TabIndex = 1
        '
        'btn7
        '
        Me.btn7.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.Location = New System.Drawing.Point(0, 38)
        Me.btn7.Margin = New System.Windows.Forms.Padding(0)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(54, 38)
        Me.btn7.TabIndex = 0
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.Location = New System.Drawing.Point(54, 38)
        Me.btn8.Margin = New System.Windows.Forms.Padding(0)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(54, 38)
        Me.btn8.TabIndex = 0
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.Location = New System.Drawing.Point(108, 38)
        Me.btn9.Margin = New System.Windows.Forms.Padding(0)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(54, 38)
        Me.btn9.TabIndex = 0
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Location = New System.Drawing.Point(0, 76)
        Me.btn4.Margin = New System.Windows.Forms.Padding(0)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(54, 38)
        Me.btn4.TabIndex = 0
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(54, 76)
        Me.btn5.Margin = New System.Windows.Forms.Padding(0)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(54, 38)
        Me.btn5.TabIndex = 0
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Location = New System.Drawing.Point(108, 76)
        Me.btn6.Margin = New System.Windows.Forms.Padding(0)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(54, 38)
        Me.btn6.TabIndex = 0
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(0, 114)
        Me.btn1.Margin = New System.Windows.Forms.Padding(0)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(54, 38)
        Me.btn1.TabIndex = 0
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Location = New System.Drawing.Point(54, 114)
        Me.btn2.Margin = New System.Windows.Forms.Padding(0)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(54, 38)
        Me.btn2.TabIndex = 0
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Location = New System.Drawing.Point(108, 114)
        Me.btn3.Margin = New System.Windows.Forms.Padding(0)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(54, 38)
        Me.btn3.TabIndex = 0
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn00
        '
        Me.btn00.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn00.Location = New System.Drawing.Point(0, 152)
        Me.btn00.Margin = New System.Windows.Forms.Padding(0)
        Me.btn00.Name = "btn00"
        Me.btn00.Size = New System.Drawing.Size(54, 38)
        Me.btn00.TabIndex = 0
        Me.btn00.Text = "00"
        Me.btn00.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.Location = New System.Drawing.Point(54, 152)
        Me.btn0.Margin = New System.Windows.Forms.Padding(0)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(54, 38)
        Me.btn0.TabIndex = 0
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = True
        '
        'btnDot
        '
        Me.btnDot.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDot.Location = New System.Drawing.Point(108, 152)
        Me.btnDot.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDot.Name = "btnDot"
        Me.btnDot.Size = New System.Drawing.Size(54, 38)
        Me.btnDot.TabIndex = 0
        Me.btnDot.Text = "."
        Me.btnDot.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(0, 114)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(54, 38)
        Me.btnClear.TabIndex = 0
        Me.btnClear.Text = "CLR"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'pnlNumPad
        '
        Me.pnlNumPad.BackColor = System.Drawing.Color.Transparent
        Me.pnlNumPad.ColumnCount = 2
        Me.pnlNumPad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlNumPad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.pnlNumPad.Controls.Add(Me.pnlNumericbtns, 0, 0)
        Me.pnlNumPad.Controls.Add(Me.FlowLayoutPanel5, 1, 0)
        Me.pnlNumPad.Location = New System.Drawing.Point(615, 410)
        Me.pnlNumPad.Name = "pnlNumPad"
        Me.pnlNumPad.RowCount = 1
        Me.pnlNumPad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlNumPad.Size = New System.Drawing.Size(228, 196)
        Me.pnlNumPad.TabIndex = 23
        Me.pnlNumPad.Visible = False
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.Button13)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnMinus)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnBS)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnClear)
        Me.FlowLayoutPanel5.Controls.Add(Me.btnEnter)
        Me.FlowLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(171, 3)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(54, 190)
        Me.FlowLayoutPanel5.TabIndex = 52
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Location = New System.Drawing.Point(0, 0)
        Me.Button13.Margin = New System.Windows.Forms.Padding(0)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(54, 38)
        Me.Button13.TabIndex = 1
        Me.Button13.Text = "Hide"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'btnMinus
        '
        Me.btnMinus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinus.Location = New System.Drawing.Point(0, 38)
        Me.btnMinus.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnMinus.Size = New System.Drawing.Size(54, 38)
        Me.btnMinus.TabIndex = 2
        Me.btnMinus.Text = "+/-"
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'btnBS
        '
        Me.btnBS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBS.Location = New System.Drawing.Point(0, 76)
        Me.btnBS.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBS.Name = "btnBS"
        Me.btnBS.Size = New System.Drawing.Size(54, 38)
        Me.btnBS.TabIndex = 3
        Me.btnBS.Text = "Back Space"
        Me.btnBS.UseVisualStyleBackColor = True
        '
        'btnEnter
        '
        Me.btnEnter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnter.Image = My.Resources.Resources.enter
        Me.btnEnter.Location = New System.Drawing.Point(0, 152)
        Me.btnEnter.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(54, 38)
        Me.btnEnter.TabIndex = 0
        Me.btnEnter.UseVisualStyleBackColor = True
        '
        'lnkSaveGridStructure
        '
        Me.lnkSaveGridStructure.AutoSize = True
        Me.lnkSaveGridStructure.Location = New System.Drawing.Point(824, 4)
        Me.lnkSaveGridStructure.Name = "lnkSaveGridStructure"
        Me.lnkSaveGridStructure.Size = New System.Drawing.Size(67, 13)
        Me.lnkSaveGridStructure.TabIndex = 54
        Me.lnkSaveGridStructure.TabStop = True
        Me.lnkSaveGridStructure.Text = "Grid Settings"
        '
        'pnlNotes
        '
        Me.pnlNotes.Controls.Add(Me.btnNote1)
        Me.pnlNotes.Controls.Add(Me.btnNote2)
        Me.pnlNotes.Controls.Add(Me.btnNote3)
        Me.pnlNotes.Controls.Add(Me.btnNote4)
        Me.pnlNotes.Controls.Add(Me.btnNote5)
        Me.pnlNotes.Controls.Add(Me.btnNote6)
        Me.pnlNotes.Controls.Add(Me.btnNote7)
        Me.pnlNotes.Controls.Add(Me.btnNote8)
        Me.pnlNotes.Controls.Add(Me.btnNote9)
        Me.pnlNotes.Controls.Add(Me.btnNote10)
        Me.pnlNotes.Location = New System.Drawing.Point(465, 413)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(150, 193)
        Me.pnlNotes.TabIndex = 55
        Me.pnlNotes.Visible = False
        '
        'btnNote1
        '
        Me.btnNote1.Enabled = False
        Me.btnNote1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote1.ImageIndex = 0
        Me.btnNote1.ImageList = Me.ImageList1
        Me.btnNote1.Location = New System.Drawing.Point(0, 0)
        Me.btnNote1.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote1.Name = "btnNote1"
        Me.btnNote1.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote1.Size = New System.Drawing.Size(75, 38)
        Me.btnNote1.TabIndex = 7
        Me.btnNote1.Tag = ""
        Me.btnNote1.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "001.gif")
        Me.ImageList1.Images.SetKeyName(1, "002.gif")
        Me.ImageList1.Images.SetKeyName(2, "003.gif")
        Me.ImageList1.Images.SetKeyName(3, "004.gif")
        Me.ImageList1.Images.SetKeyName(4, "005.gif")
        Me.ImageList1.Images.SetKeyName(5, "006.gif")
        Me.ImageList1.Images.SetKeyName(6, "007.gif")
        Me.ImageList1.Images.SetKeyName(7, "008.gif")
        Me.ImageList1.Images.SetKeyName(8, "009.gif")
        Me.ImageList1.Images.SetKeyName(9, "010.gif")
        '
        'btnNote2
        '
        Me.btnNote2.Enabled = False
        Me.btnNote2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote2.ImageIndex = 1
        Me.btnNote2.ImageList = Me.ImageList1
        Me.btnNote2.Location = New System.Drawing.Point(75, 0)
        Me.btnNote2.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote2.Name = "btnNote2"
        Me.btnNote2.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote2.Size = New System.Drawing.Size(75, 38)
        Me.btnNote2.TabIndex = 3
        Me.btnNote2.Tag = ""
        Me.btnNote2.UseVisualStyleBackColor = True
        '
        'btnNote3
        '
        Me.btnNote3.Enabled = False
        Me.btnNote3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote3.ImageIndex = 2
        Me.btnNote3.ImageList = Me.ImageList1
        Me.btnNote3.Location = New System.Drawing.Point(0, 38)
        Me.btnNote3.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote3.Name = "btnNote3"
        Me.btnNote3.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote3.Size = New System.Drawing.Size(75, 38)
        Me.btnNote3.TabIndex = 4
        Me.btnNote3.Tag = ""
        Me.btnNote3.UseVisualStyleBackColor = True
        '
        'btnNote4
        '
        Me.btnNote4.Enabled = False
        Me.btnNote4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote4.ImageIndex = 3
        Me.btnNote4.ImageList = Me.ImageList1
        Me.btnNote4.Location = New System.Drawing.Point(75, 38)
        Me.btnNote4.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote4.Name = "btnNote4"
        Me.btnNote4.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote4.Size = New System.Drawing.Size(75, 38)
        Me.btnNote4.TabIndex = 5
        Me.btnNote4.Tag = ""
        Me.btnNote4.UseVisualStyleBackColor = True
        '
        'btnNote5
        '
        Me.btnNote5.Enabled = False
        Me.btnNote5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote5.ImageIndex = 4
        Me.btnNote5.ImageList = Me.ImageList1
        Me.btnNote5.Location = New System.Drawing.Point(0, 76)
        Me.btnNote5.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote5.Name = "btnNote5"
        Me.btnNote5.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote5.Size = New System.Drawing.Size(75, 38)
        Me.btnNote5.TabIndex = 6
        Me.btnNote5.Tag = ""
        Me.btnNote5.UseVisualStyleBackColor = True
        '
        'btnNote6
        '
        Me.btnNote6.Enabled = False
        Me.btnNote6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote6.ImageIndex = 5
        Me.btnNote6.ImageList = Me.ImageList1
        Me.btnNote6.Location = New System.Drawing.Point(75, 76)
        Me.btnNote6.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote6.Name = "btnNote6"
        Me.btnNote6.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote6.Size = New System.Drawing.Size(75, 38)
        Me.btnNote6.TabIndex = 7
        Me.btnNote6.Tag = ""
        Me.btnNote6.UseVisualStyleBackColor = True
        '
        'btnNote7
        '
        Me.btnNote7.Enabled = False
        Me.btnNote7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote7.ImageIndex = 6
        Me.btnNote7.ImageList = Me.ImageList1
        Me.btnNote7.Location = New System.Drawing.Point(0, 114)
        Me.btnNote7.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote7.Name = "btnNote7"
        Me.btnNote7.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote7.Size = New System.Drawing.Size(75, 38)
        Me.btnNote7.TabIndex = 7
        Me.btnNote7.Tag = ""
        Me.btnNote7.UseVisualStyleBackColor = True
        '
        'btnNote8
        '
        Me.btnNote8.Enabled = False
        Me.btnNote8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote8.ImageIndex = 7
        Me.btnNote8.ImageList = Me.ImageList1
        Me.btnNote8.Location = New System.Drawing.Point(75, 114)
        Me.btnNote8.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote8.Name = "btnNote8"
        Me.btnNote8.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote8.Size = New System.Drawing.Size(75, 38)
        Me.btnNote8.TabIndex = 7
        Me.btnNote8.Tag = ""
        Me.btnNote8.UseVisualStyleBackColor = True
        '
        'btnNote9
        '
        Me.btnNote9.Enabled = False
        Me.btnNote9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote9.ImageIndex = 8
        Me.btnNote9.ImageList = Me.ImageList1
        Me.btnNote9.Location = New System.Drawing.Point(0, 152)
        Me.btnNote9.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote9.Name = "btnNote9"
        Me.btnNote9.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote9.Size = New System.Drawing.Size(75, 38)
        Me.btnNote9.TabIndex = 7
        Me.btnNote9.Tag = ""
        Me.btnNote9.UseVisualStyleBackColor = True
        '
        'btnNote10
        '
        Me.btnNote10.Enabled = False
        Me.btnNote10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNote10.ImageIndex = 9
        Me.btnNote10.ImageList = Me.ImageList1
        Me.btnNote10.Location = New System.Drawing.Point(75, 152)
        Me.btnNote10.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNote10.Name = "btnNote10"
        Me.btnNote10.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.btnNote10.Size = New System.Drawing.Size(75, 38)
        Me.btnNote10.TabIndex = 7
        Me.btnNote10.Tag = ""
        Me.btnNote10.UseVisualStyleBackColor = True
        '
        'btnHelpForKeys
        '
        Me.btnHelpForKeys.Image = CType(resources.GetObject("btnHelpForKeys.Image"), System.Drawing.Image)
        Me.btnHelpForKeys.Location = New System.Drawing.Point(1004, -2)
        Me.btnHelpForKeys.Name = "btnHelpForKeys"
        Me.btnHelpForKeys.Size = New System.Drawing.Size(21, 22)
        Me.btnHelpForKeys.TabIndex = 50
        Me.btnHelpForKeys.TabStop = False
        Me.btnHelpForKeys.UseVisualStyleBackColor = True
        '
        'txtSTRNo
        '
        Me.txtSTRNo.Location = New System.Drawing.Point(8, 13)
        Me.txtSTRNo.Name = "txtSTRNo"
        Me.txtSTRNo.Size = New System.Drawing.Size(112, 20)
        Me.txtSTRNo.STRNo = ""
        Me.txtSTRNo.TabIndex = 20
        Me.txtSTRNo.TabStop = False
        Me.txtSTRNo.Tag = Nothing
        '
        'txtCustomer
        '
        Me.txtCustomer.CustomerCreditLimit = CType(0, Long)
        Me.txtCustomer.CustomerID = 0
        Me.txtCustomer.CustomerName = Nothing
        Me.txtCustomer.CustomerTypeID = 0
        Me.txtCustomer.DiscountPercentage = 0.0R
        Me.txtCustomer.EnableSecurity = False
        Me.txtCustomer.FilterByShopID = 0
        Me.txtCustomer.HaveEndDate = False
        Me.txtCustomer.HelpKeyPressed = False
        Me.txtCustomer.isCreditAllow = False
        Me.txtCustomer.IsShopUser = False
        Me.txtCustomer.Location = New System.Drawing.Point(6, 15)
        Me.txtCustomer.MobilePhone = Nothing
        Me.txtCustomer.Name = "txtCustomer"
        Me.txtCustomer.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.txtCustomer.SelectedCustomerShopID = 0
        Me.txtCustomer.ShowAddCustomer = True
        Me.txtCustomer.ShowOnlyCreditCustomers = False
        Me.txtCustomer.Size = New System.Drawing.Size(81, 20)
        Me.txtCustomer.TabIndex = 5
        Me.txtCustomer.Tag = Nothing
        '
        'UiCtrlScreenLock1
        '
        Me.UiCtrlScreenLock1.FormName = Zenbevel.uiCtrlScreenLock.EnumFormName.Sales
        Me.UiCtrlScreenLock1.Location = New System.Drawing.Point(83, 44)
        Me.UiCtrlScreenLock1.Name = "UiCtrlScreenLock1"
        Me.UiCtrlScreenLock1.Size = New System.Drawing.Size(46, 37)
        Me.UiCtrlScreenLock1.TabIndex = 54
        Me.UiCtrlScreenLock1.TabStop = False
        Me.UiCtrlScreenLock1.Tag = "HideText"
        '
        'txtProductCode
        '
        Me.txtProductCode.AllowHold = False
        Me.txtProductCode.AllowiWeightBarCodeScanning = True
        Me.txtProductCode.ApplyLineItemFilter = False
        Me.txtProductCode.ClearAfterSelection = True
        Me.txtProductCode.CombinitionCode = ""
        Me.txtProductCode.CombinitionID = 0
        Me.txtProductCode.CombinitionName = ""
        Me.txtProductCode.CostPrice = 0.0R
        Me.txtProductCode.CustomerBarCodeEnabled = True
        Me.txtProductCode.EditMask = Nothing
        Me.txtProductCode.FilterByLineItemCombo = Nothing
        Me.txtProductCode.IsNewRecord = False
        Me.txtProductCode.KeepFocus = True
        Me.txtProductCode.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProductCode.LastSelectedLineItem = Nothing
        Me.txtProductCode.LineItemID = 0
        Me.txtProductCode.LineItemName = ""
        Me.txtProductCode.Location = New System.Drawing.Point(66, 15)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.NewMode = False
        Me.txtProductCode.Price = 0.0R
        Me.txtProductCode.ProductCode = ""
        Me.txtProductCode.ProductCombinitionID = 0
        Me.txtProductCode.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ProductID = 0
        Me.txtProductCode.ProductItemID = 0
        Me.txtProductCode.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProductCode.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProductCode.SessionQty = 0.0R
        Me.txtProductCode.Size = New System.Drawing.Size(138, 20)
        Me.txtProductCode.SizeCode = ""
        Me.txtProductCode.SizeID = 0
        Me.txtProductCode.SizeName = ""
        Me.txtProductCode.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductCode.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.F4
        Me.txtProductCode.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.txtProductCode.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.txtProductCode.Stock = 0.0R
        Me.txtProductCode.TabIndex = 13
        Me.txtProductCode.Tag = "IsRequired"
        Me.txtProductCode.UsingForSessions = False
        Me.txtProductCode.VAT = 0.0R
        Me.txtProductCode.VatType = ""
        Me.txtProductCode.VatValue = 0.0R
        Me.txtProductCode.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'txtEmployeeCode
        '
        Me.txtEmployeeCode.EmployeeID = 0
        Me.txtEmployeeCode.EmployeeName = Nothing
        Me.txtEmployeeCode.FilterByShopID = 0
        Me.txtEmployeeCode.Location = New System.Drawing.Point(6, 15)
        Me.txtEmployeeCode.Name = "txtEmployeeCode"
        Me.txtEmployeeCode.SelectedCustomerShopID = 0
        Me.txtEmployeeCode.ShowSalesPersonOnly = False
        Me.txtEmployeeCode.Size = New System.Drawing.Size(81, 20)
        Me.txtEmployeeCode.TabIndex = 2
        Me.txtEmployeeCode.Tag = Nothing
        '
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.AllowiWeightBarCodeScanning = True
        Me.UiCtrlProductCode1.ApplyLineItemFilter = False
        Me.UiCtrlProductCode1.ClearAfterSelection = False
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = 0
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0.0R
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = True
        Me.UiCtrlProductCode1.EditMask = Nothing
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = True
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(6, 15)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0.0R
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = 0
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ProductID = 0
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0.0R
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(138, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.F4
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.F5
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.UiCtrlProductCode1.Stock = 0.0R
        Me.UiCtrlProductCode1.TabIndex = 14
        Me.UiCtrlProductCode1.Tag = "IsRequired"
        Me.UiCtrlProductCode1.UsingForSessions = False
        Me.UiCtrlProductCode1.VAT = 0.0R
        Me.UiCtrlProductCode1.VatType = ""
        Me.UiCtrlProductCode1.VatValue = 0.0R
        Me.UiCtrlProductCode1.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'frmSaleAndReturn
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.pnlNotes)
        Me.Controls.Add(Me.lnkSaveGridStructure)
        Me.Controls.Add(Me.pnlNumPad)
        Me.Controls.Add(Me.lnkLoader)
        Me.Controls.Add(Me.btnTouchScreen)
        Me.Controls.Add(Me.btnHelpForKeys)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSaleAndReturn)
        Me.KeyPreview = True
        Me.Name = "frmSaleAndReturn"
        Me.Text = "Sales And Return"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabSaleAndReturn.ResumeLayout(False)
        Me.TabPgSaleAndReturn.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlGridSettings.ResumeLayout(False)
        Me.pnlGridSettings.PerformLayout()
        Me.pnlLoaders.ResumeLayout(False)
        Me.pnlLoaders.PerformLayout()
        Me.grpSTRLoader.ResumeLayout(False)
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDateTime.ResumeLayout(False)
        Me.grpInvoice.ResumeLayout(False)
        Me.grpInvoice.PerformLayout()
        Me.grpCustomerMember.ResumeLayout(False)
        Me.grpCustomerMember.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.grpComments.ResumeLayout(False)
        Me.grpComments.PerformLayout()
        Me.grpPaymentMode.ResumeLayout(False)
        Me.grpInvoiceHolding.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.grpProductSKU.ResumeLayout(False)
        Me.grpProductSKU.PerformLayout()
        Me.grpSalePerson.ResumeLayout(False)
        Me.grpSalePerson.PerformLayout()
        Me.grpInvoiceNo.ResumeLayout(False)
        Me.grpInvoiceNo.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.grdSaleReturn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgSearch.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox17.ResumeLayout(False)
        Me.grpProductCode.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlNumericbtns.ResumeLayout(False)
        Me.pnlNumericbtns.PerformLayout()
        Me.pnlNumPad.ResumeLayout(False)
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.pnlNotes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
