<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefSupplier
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
        Me.TabSupplier = New System.Windows.Forms.TabControl()
        Me.TabPgSupplier = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblOpeningDate = New System.Windows.Forms.Label()
        Me.dtpOpening = New System.Windows.Forms.DateTimePicker()
        Me.txtOpeningBalance = New System.Windows.Forms.TextBox()
        Me.lblOpeningBalance = New System.Windows.Forms.Label()
        Me.pnlGLAccount = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGLAccount = New Zenbevel.uiCtrlGLAccount()
        Me.lblGLAccount = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.txtNTN = New System.Windows.Forms.TextBox()
        Me.lblNTN = New System.Windows.Forms.Label()
        Me.txtMobile = New System.Windows.Forms.TextBox()
        Me.lblMobile = New System.Windows.Forms.Label()
        Me.txtEMail = New System.Windows.Forms.TextBox()
        Me.lblEMail = New System.Windows.Forms.Label()
        Me.txtPhone2 = New System.Windows.Forms.TextBox()
        Me.lblPhone2 = New System.Windows.Forms.Label()
        Me.txtPhone1 = New System.Windows.Forms.TextBox()
        Me.ddlCity = New System.Windows.Forms.ComboBox()
        Me.lblPhone1 = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtContactPerson = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblContactPerson = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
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
        Me.TabSupplier.SuspendLayout()
        Me.TabPgSupplier.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlGLAccount.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSupplier
        '
        Me.TabSupplier.Controls.Add(Me.TabPgSupplier)
        Me.TabSupplier.Location = New System.Drawing.Point(0, 0)
        Me.TabSupplier.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSupplier.Name = "TabSupplier"
        Me.TabSupplier.Padding = New System.Drawing.Point(0, 0)
        Me.TabSupplier.SelectedIndex = 0
        Me.TabSupplier.Size = New System.Drawing.Size(1028, 556)
        Me.TabSupplier.TabIndex = 1
        '
        'TabPgSupplier
        '
        Me.TabPgSupplier.Controls.Add(Me.GroupBox2)
        Me.TabPgSupplier.Controls.Add(Me.GroupBox1)
        Me.TabPgSupplier.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSupplier.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSupplier.Name = "TabPgSupplier"
        Me.TabPgSupplier.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgSupplier.TabIndex = 0
        Me.TabPgSupplier.Text = "Suppliers"
        Me.TabPgSupplier.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 243)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 284)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(987, 240)
        Me.grdAllRecords.TabIndex = 17
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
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
        Me.GroupBox1.Controls.Add(Me.lblOpeningDate)
        Me.GroupBox1.Controls.Add(Me.dtpOpening)
        Me.GroupBox1.Controls.Add(Me.txtOpeningBalance)
        Me.GroupBox1.Controls.Add(Me.lblOpeningBalance)
        Me.GroupBox1.Controls.Add(Me.pnlGLAccount)
        Me.GroupBox1.Controls.Add(Me.txtFax)
        Me.GroupBox1.Controls.Add(Me.lblFax)
        Me.GroupBox1.Controls.Add(Me.txtNTN)
        Me.GroupBox1.Controls.Add(Me.lblNTN)
        Me.GroupBox1.Controls.Add(Me.txtMobile)
        Me.GroupBox1.Controls.Add(Me.lblMobile)
        Me.GroupBox1.Controls.Add(Me.txtEMail)
        Me.GroupBox1.Controls.Add(Me.lblEMail)
        Me.GroupBox1.Controls.Add(Me.txtPhone2)
        Me.GroupBox1.Controls.Add(Me.lblPhone2)
        Me.GroupBox1.Controls.Add(Me.txtPhone1)
        Me.GroupBox1.Controls.Add(Me.ddlCity)
        Me.GroupBox1.Controls.Add(Me.lblPhone1)
        Me.GroupBox1.Controls.Add(Me.txtAddress)
        Me.GroupBox1.Controls.Add(Me.txtContactPerson)
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.lblContactPerson)
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.lblCity)
        Me.GroupBox1.Controls.Add(Me.lblCode)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.txtCode)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 234)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblOpeningDate
        '
        Me.lblOpeningDate.Location = New System.Drawing.Point(370, 143)
        Me.lblOpeningDate.Name = "lblOpeningDate"
        Me.lblOpeningDate.Size = New System.Drawing.Size(75, 17)
        Me.lblOpeningDate.TabIndex = 24
        Me.lblOpeningDate.Text = "Opening Date"
        '
        'dtpOpening
        '
        Me.dtpOpening.CustomFormat = "dd/MM/yyyy"
        Me.dtpOpening.Enabled = False
        Me.dtpOpening.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOpening.Location = New System.Drawing.Point(475, 141)
        Me.dtpOpening.Name = "dtpOpening"
        Me.dtpOpening.Size = New System.Drawing.Size(212, 20)
        Me.dtpOpening.TabIndex = 25
        Me.dtpOpening.Tag = "IsRequired"
        '
        'txtOpeningBalance
        '
        Me.txtOpeningBalance.Location = New System.Drawing.Point(475, 116)
        Me.txtOpeningBalance.MaxLength = 9
        Me.txtOpeningBalance.Name = "txtOpeningBalance"
        Me.txtOpeningBalance.Size = New System.Drawing.Size(212, 20)
        Me.txtOpeningBalance.TabIndex = 23
        Me.txtOpeningBalance.Tag = "IsRequired"
        Me.txtOpeningBalance.Text = "0"
        Me.txtOpeningBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOpeningBalance
        '
        Me.lblOpeningBalance.Location = New System.Drawing.Point(370, 119)
        Me.lblOpeningBalance.Name = "lblOpeningBalance"
        Me.lblOpeningBalance.Size = New System.Drawing.Size(100, 15)
        Me.lblOpeningBalance.TabIndex = 22
        Me.lblOpeningBalance.Text = "Opening Balance"
        '
        'pnlGLAccount
        '
        Me.pnlGLAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGLAccount.Controls.Add(Me.Label1)
        Me.pnlGLAccount.Controls.Add(Me.txtGLAccount)
        Me.pnlGLAccount.Controls.Add(Me.lblGLAccount)
        Me.pnlGLAccount.Location = New System.Drawing.Point(373, 201)
        Me.pnlGLAccount.Name = "pnlGLAccount"
        Me.pnlGLAccount.Size = New System.Drawing.Size(618, 28)
        Me.pnlGLAccount.TabIndex = 28
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(315, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 29
        '
        'txtGLAccount
        '
        Me.txtGLAccount.AccountNameLabel = Me.Label1
        Me.txtGLAccount.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtGLAccount.GLAccountID = 0
        Me.txtGLAccount.Location = New System.Drawing.Point(101, 3)
        Me.txtGLAccount.Name = "txtGLAccount"
        Me.txtGLAccount.ShowAccountLevel = Zenbevel.uiCtrlGLAccount.GLAccountLevels.DetailLevel
        Me.txtGLAccount.Size = New System.Drawing.Size(208, 20)
        Me.txtGLAccount.TabIndex = 1
        Me.txtGLAccount.Tag = "IsRequired"
        '
        'lblGLAccount
        '
        Me.lblGLAccount.Location = New System.Drawing.Point(3, 6)
        Me.lblGLAccount.Name = "lblGLAccount"
        Me.lblGLAccount.Size = New System.Drawing.Size(93, 15)
        Me.lblGLAccount.TabIndex = 0
        Me.lblGLAccount.Text = "GL Account"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(475, 65)
        Me.txtFax.MaxLength = 20
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(212, 20)
        Me.txtFax.TabIndex = 19
        Me.txtFax.Tag = ""
        '
        'lblFax
        '
        Me.lblFax.Location = New System.Drawing.Point(370, 68)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(100, 15)
        Me.lblFax.TabIndex = 18
        Me.lblFax.Text = "Fax"
        '
        'txtNTN
        '
        Me.txtNTN.Location = New System.Drawing.Point(475, 91)
        Me.txtNTN.MaxLength = 50
        Me.txtNTN.Name = "txtNTN"
        Me.txtNTN.Size = New System.Drawing.Size(212, 20)
        Me.txtNTN.TabIndex = 21
        Me.txtNTN.Tag = ""
        '
        'lblNTN
        '
        Me.lblNTN.Location = New System.Drawing.Point(370, 94)
        Me.lblNTN.Name = "lblNTN"
        Me.lblNTN.Size = New System.Drawing.Size(100, 15)
        Me.lblNTN.TabIndex = 20
        Me.lblNTN.Text = "NTN"
        '
        'txtMobile
        '
        Me.txtMobile.Location = New System.Drawing.Point(475, 13)
        Me.txtMobile.MaxLength = 20
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(212, 20)
        Me.txtMobile.TabIndex = 15
        Me.txtMobile.Tag = ""
        '
        'lblMobile
        '
        Me.lblMobile.Location = New System.Drawing.Point(370, 16)
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.Size = New System.Drawing.Size(100, 15)
        Me.lblMobile.TabIndex = 14
        Me.lblMobile.Text = "Mobile"
        '
        'txtEMail
        '
        Me.txtEMail.Location = New System.Drawing.Point(475, 38)
        Me.txtEMail.MaxLength = 50
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(212, 20)
        Me.txtEMail.TabIndex = 17
        Me.txtEMail.Tag = ""
        '
        'lblEMail
        '
        Me.lblEMail.Location = New System.Drawing.Point(370, 41)
        Me.lblEMail.Name = "lblEMail"
        Me.lblEMail.Size = New System.Drawing.Size(100, 15)
        Me.lblEMail.TabIndex = 16
        Me.lblEMail.Text = "E-Mail"
        '
        'txtPhone2
        '
        Me.txtPhone2.Location = New System.Drawing.Point(115, 208)
        Me.txtPhone2.MaxLength = 20
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(212, 20)
        Me.txtPhone2.TabIndex = 13
        Me.txtPhone2.Tag = ""
        '
        'lblPhone2
        '
        Me.lblPhone2.Location = New System.Drawing.Point(10, 211)
        Me.lblPhone2.Name = "lblPhone2"
        Me.lblPhone2.Size = New System.Drawing.Size(100, 15)
        Me.lblPhone2.TabIndex = 12
        Me.lblPhone2.Text = "Phone 2"
        '
        'txtPhone1
        '
        Me.txtPhone1.Location = New System.Drawing.Point(115, 182)
        Me.txtPhone1.MaxLength = 20
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.Size = New System.Drawing.Size(212, 20)
        Me.txtPhone1.TabIndex = 11
        Me.txtPhone1.Tag = ""
        '
        'ddlCity
        '
        Me.ddlCity.FormattingEnabled = True
        Me.ddlCity.Location = New System.Drawing.Point(115, 155)
        Me.ddlCity.Name = "ddlCity"
        Me.ddlCity.Size = New System.Drawing.Size(211, 21)
        Me.ddlCity.TabIndex = 9
        '
        'lblPhone1
        '
        Me.lblPhone1.Location = New System.Drawing.Point(9, 185)
        Me.lblPhone1.Name = "lblPhone1"
        Me.lblPhone1.Size = New System.Drawing.Size(100, 15)
        Me.lblPhone1.TabIndex = 10
        Me.lblPhone1.Text = "Phone 1"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(115, 91)
        Me.txtAddress.MaxLength = 150
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(212, 58)
        Me.txtAddress.TabIndex = 7
        Me.txtAddress.Tag = ""
        '
        'txtContactPerson
        '
        Me.txtContactPerson.Location = New System.Drawing.Point(115, 65)
        Me.txtContactPerson.MaxLength = 50
        Me.txtContactPerson.Name = "txtContactPerson"
        Me.txtContactPerson.Size = New System.Drawing.Size(212, 20)
        Me.txtContactPerson.TabIndex = 5
        Me.txtContactPerson.Tag = ""
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(9, 91)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 15)
        Me.lblAddress.TabIndex = 6
        Me.lblAddress.Text = "Address"
        '
        'lblContactPerson
        '
        Me.lblContactPerson.Location = New System.Drawing.Point(8, 65)
        Me.lblContactPerson.Name = "lblContactPerson"
        Me.lblContactPerson.Size = New System.Drawing.Size(100, 15)
        Me.lblContactPerson.TabIndex = 4
        Me.lblContactPerson.Text = "Contact Person"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(370, 169)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(100, 15)
        Me.lblComments.TabIndex = 26
        Me.lblComments.Text = "Comments"
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(9, 158)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(100, 15)
        Me.lblCity.TabIndex = 8
        Me.lblCity.Text = "City"
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 39)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(100, 15)
        Me.lblCode.TabIndex = 2
        Me.lblCode.Text = "Code"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(475, 166)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(212, 31)
        Me.txtComments.TabIndex = 27
        Me.txtComments.Tag = ""
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(115, 39)
        Me.txtCode.MaxLength = 50
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(212, 20)
        Me.txtCode.TabIndex = 3
        Me.txtCode.Tag = "IsRequired"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(115, 12)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(212, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Tag = "IsRequired"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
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
        Me.Panel1.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 22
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
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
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
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 15
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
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
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 14
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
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
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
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
        'frmDefSupplier
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSupplier)
        Me.KeyPreview = True
        Me.Name = "frmDefSupplier"
        Me.Text = "Suppliers"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabSupplier.ResumeLayout(False)
        Me.TabPgSupplier.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlGLAccount.ResumeLayout(False)
        Me.pnlGLAccount.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabSupplier As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSupplier As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblContactPerson As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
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
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtContactPerson As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone1 As System.Windows.Forms.TextBox
    Friend WithEvents ddlCity As System.Windows.Forms.ComboBox
    Friend WithEvents lblPhone1 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtNTN As System.Windows.Forms.TextBox
    Friend WithEvents lblNTN As System.Windows.Forms.Label
    Friend WithEvents txtMobile As System.Windows.Forms.TextBox
    Friend WithEvents lblMobile As System.Windows.Forms.Label
    Friend WithEvents txtPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone2 As System.Windows.Forms.Label
    Friend WithEvents pnlGLAccount As System.Windows.Forms.Panel
    Friend WithEvents lblGLAccount As System.Windows.Forms.Label
    Friend WithEvents txtGLAccount As Zenbevel.uiCtrlGLAccount
    Friend WithEvents txtEMail As System.Windows.Forms.TextBox
    Friend WithEvents lblEMail As System.Windows.Forms.Label
    Friend WithEvents txtOpeningBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblOpeningBalance As System.Windows.Forms.Label
    Friend WithEvents lblOpeningDate As System.Windows.Forms.Label
    Friend WithEvents dtpOpening As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
