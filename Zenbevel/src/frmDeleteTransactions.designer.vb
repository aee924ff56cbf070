Partial Class frmDeleteTransactions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeleteTransactions))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.pnlTiming = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblLastShopTime = New System.Windows.Forms.Label
        Me.lblLastTransTime = New System.Windows.Forms.Label
        Me.lblLastShop = New System.Windows.Forms.Label
        Me.lblLastTrans = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblCurrShop = New System.Windows.Forms.Label
        Me.lblShopTime = New System.Windows.Forms.Label
        Me.lblTransTime = New System.Windows.Forms.Label
        Me.lblCurrTrans = New System.Windows.Forms.Label
        Me.lblShopRef = New System.Windows.Forms.Label
        Me.lblprgtext = New System.Windows.Forms.Label
        Me.txtInform = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BtnGetTransaction = New System.Windows.Forms.Button
        Me.btnShrink = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.OptNonReplicated = New System.Windows.Forms.RadioButton
        Me.OptReplicated = New System.Windows.Forms.RadioButton
        Me.OptReplicatedNoReplicated = New System.Windows.Forms.RadioButton
        Me.btnDeleteTransactions = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.chkDeleteSale = New System.Windows.Forms.CheckBox
        Me.dtpDeleteUpTo = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnDeleteSQLLog = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cboShops = New System.Windows.Forms.ComboBox
        Me.optSelectedShops = New System.Windows.Forms.RadioButton
        Me.optAllShops = New System.Windows.Forms.RadioButton
        Me.ShopTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TransTimer = New System.Windows.Forms.Timer(Me.components)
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTiming.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.pnlTiming)
        Me.GroupBox2.Controls.Add(Me.lblShopRef)
        Me.GroupBox2.Controls.Add(Me.lblprgtext)
        Me.GroupBox2.Controls.Add(Me.txtInform)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 129)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1015, 413)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Progress"
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(658, 17)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(351, 390)
        Me.grdAllRecords.TabIndex = 5
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'pnlTiming
        '
        Me.pnlTiming.Controls.Add(Me.GroupBox5)
        Me.pnlTiming.Controls.Add(Me.GroupBox4)
        Me.pnlTiming.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.pnlTiming.Location = New System.Drawing.Point(361, 233)
        Me.pnlTiming.Name = "pnlTiming"
        Me.pnlTiming.Size = New System.Drawing.Size(282, 165)
        Me.pnlTiming.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblLastShopTime)
        Me.GroupBox5.Controls.Add(Me.lblLastTransTime)
        Me.GroupBox5.Controls.Add(Me.lblLastShop)
        Me.GroupBox5.Controls.Add(Me.lblLastTrans)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 82)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(275, 79)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Immediate Last Process Time Cost"
        '
        'lblLastShopTime
        '
        Me.lblLastShopTime.AutoSize = True
        Me.lblLastShopTime.BackColor = System.Drawing.Color.Silver
        Me.lblLastShopTime.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastShopTime.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblLastShopTime.Location = New System.Drawing.Point(181, 22)
        Me.lblLastShopTime.Name = "lblLastShopTime"
        Me.lblLastShopTime.Size = New System.Drawing.Size(78, 18)
        Me.lblLastShopTime.TabIndex = 6
        Me.lblLastShopTime.Text = "Last Shop"
        Me.lblLastShopTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLastTransTime
        '
        Me.lblLastTransTime.AutoSize = True
        Me.lblLastTransTime.BackColor = System.Drawing.Color.Silver
        Me.lblLastTransTime.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTransTime.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblLastTransTime.Location = New System.Drawing.Point(185, 51)
        Me.lblLastTransTime.Name = "lblLastTransTime"
        Me.lblLastTransTime.Size = New System.Drawing.Size(85, 18)
        Me.lblLastTransTime.TabIndex = 5
        Me.lblLastTransTime.Text = "Last Trans"
        Me.lblLastTransTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLastShop
        '
        Me.lblLastShop.AutoSize = True
        Me.lblLastShop.BackColor = System.Drawing.Color.Silver
        Me.lblLastShop.Font = New System.Drawing.Font("Georgia", 12.0!)
        Me.lblLastShop.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblLastShop.Location = New System.Drawing.Point(4, 21)
        Me.lblLastShop.Name = "lblLastShop"
        Me.lblLastShop.Size = New System.Drawing.Size(78, 18)
        Me.lblLastShop.TabIndex = 10
        Me.lblLastShop.Text = "Last Shop"
        Me.lblLastShop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLastTrans
        '
        Me.lblLastTrans.AutoSize = True
        Me.lblLastTrans.BackColor = System.Drawing.Color.Silver
        Me.lblLastTrans.Font = New System.Drawing.Font("Georgia", 12.0!)
        Me.lblLastTrans.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblLastTrans.Location = New System.Drawing.Point(1, 54)
        Me.lblLastTrans.Name = "lblLastTrans"
        Me.lblLastTrans.Size = New System.Drawing.Size(85, 18)
        Me.lblLastTrans.TabIndex = 9
        Me.lblLastTrans.Text = "Last Trans"
        Me.lblLastTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblCurrShop)
        Me.GroupBox4.Controls.Add(Me.lblShopTime)
        Me.GroupBox4.Controls.Add(Me.lblTransTime)
        Me.GroupBox4.Controls.Add(Me.lblCurrTrans)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(275, 73)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Current Process Time Cost"
        '
        'lblCurrShop
        '
        Me.lblCurrShop.AutoSize = True
        Me.lblCurrShop.BackColor = System.Drawing.Color.Silver
        Me.lblCurrShop.Font = New System.Drawing.Font("Georgia", 12.0!)
        Me.lblCurrShop.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblCurrShop.Location = New System.Drawing.Point(6, 21)
        Me.lblCurrShop.Name = "lblCurrShop"
        Me.lblCurrShop.Size = New System.Drawing.Size(80, 18)
        Me.lblCurrShop.TabIndex = 8
        Me.lblCurrShop.Text = "Curr Shop"
        Me.lblCurrShop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShopTime
        '
        Me.lblShopTime.AutoSize = True
        Me.lblShopTime.BackColor = System.Drawing.Color.Silver
        Me.lblShopTime.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopTime.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblShopTime.Location = New System.Drawing.Point(183, 16)
        Me.lblShopTime.Name = "lblShopTime"
        Me.lblShopTime.Size = New System.Drawing.Size(80, 18)
        Me.lblShopTime.TabIndex = 4
        Me.lblShopTime.Text = "Curr Shop"
        Me.lblShopTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTransTime
        '
        Me.lblTransTime.AutoSize = True
        Me.lblTransTime.BackColor = System.Drawing.Color.Silver
        Me.lblTransTime.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransTime.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblTransTime.Location = New System.Drawing.Point(182, 49)
        Me.lblTransTime.Name = "lblTransTime"
        Me.lblTransTime.Size = New System.Drawing.Size(87, 18)
        Me.lblTransTime.TabIndex = 3
        Me.lblTransTime.Text = "Curr Trans"
        Me.lblTransTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrTrans
        '
        Me.lblCurrTrans.AutoSize = True
        Me.lblCurrTrans.BackColor = System.Drawing.Color.Silver
        Me.lblCurrTrans.Font = New System.Drawing.Font("Georgia", 12.0!)
        Me.lblCurrTrans.ForeColor = System.Drawing.SystemColors.Menu
        Me.lblCurrTrans.Location = New System.Drawing.Point(6, 49)
        Me.lblCurrTrans.Name = "lblCurrTrans"
        Me.lblCurrTrans.Size = New System.Drawing.Size(87, 18)
        Me.lblCurrTrans.TabIndex = 7
        Me.lblCurrTrans.Text = "Curr Trans"
        Me.lblCurrTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShopRef
        '
        Me.lblShopRef.AutoSize = True
        Me.lblShopRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShopRef.Location = New System.Drawing.Point(19, 20)
        Me.lblShopRef.Name = "lblShopRef"
        Me.lblShopRef.Size = New System.Drawing.Size(109, 25)
        Me.lblShopRef.TabIndex = 2
        Me.lblShopRef.Text = "Shop Ref"
        '
        'lblprgtext
        '
        Me.lblprgtext.AutoSize = True
        Me.lblprgtext.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprgtext.Location = New System.Drawing.Point(18, 46)
        Me.lblprgtext.Name = "lblprgtext"
        Me.lblprgtext.Size = New System.Drawing.Size(446, 25)
        Me.lblprgtext.TabIndex = 1
        Me.lblprgtext.Text = "Deletetion is in Progress,wait please......."
        '
        'txtInform
        '
        Me.txtInform.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInform.ForeColor = System.Drawing.Color.Red
        Me.txtInform.Location = New System.Drawing.Point(6, 17)
        Me.txtInform.Multiline = True
        Me.txtInform.Name = "txtInform"
        Me.txtInform.Size = New System.Drawing.Size(646, 390)
        Me.txtInform.TabIndex = 0
        Me.txtInform.Text = resources.GetString("txtInform.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnGetTransaction)
        Me.GroupBox1.Controls.Add(Me.btnShrink)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.btnDeleteTransactions)
        Me.GroupBox1.Controls.Add(Me.GroupBox8)
        Me.GroupBox1.Controls.Add(Me.btnDeleteSQLLog)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1015, 101)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'BtnGetTransaction
        '
        Me.BtnGetTransaction.Image = CType(resources.GetObject("BtnGetTransaction.Image"), System.Drawing.Image)
        Me.BtnGetTransaction.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnGetTransaction.Location = New System.Drawing.Point(674, 57)
        Me.BtnGetTransaction.Name = "BtnGetTransaction"
        Me.BtnGetTransaction.Size = New System.Drawing.Size(169, 36)
        Me.BtnGetTransaction.TabIndex = 17
        Me.BtnGetTransaction.Text = "Get Transactions"
        Me.BtnGetTransaction.UseVisualStyleBackColor = True
        '
        'btnShrink
        '
        Me.btnShrink.Enabled = False
        Me.btnShrink.Image = CType(resources.GetObject("btnShrink.Image"), System.Drawing.Image)
        Me.btnShrink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShrink.Location = New System.Drawing.Point(843, 16)
        Me.btnShrink.Name = "btnShrink"
        Me.btnShrink.Size = New System.Drawing.Size(166, 36)
        Me.btnShrink.TabIndex = 17
        Me.btnShrink.Text = "Shrink Data Base"
        Me.btnShrink.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OptNonReplicated)
        Me.GroupBox3.Controls.Add(Me.OptReplicated)
        Me.GroupBox3.Controls.Add(Me.OptReplicatedNoReplicated)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(466, 38)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Delete Options"
        '
        'OptNonReplicated
        '
        Me.OptNonReplicated.AutoSize = True
        Me.OptNonReplicated.Location = New System.Drawing.Point(163, 15)
        Me.OptNonReplicated.Name = "OptNonReplicated"
        Me.OptNonReplicated.Size = New System.Drawing.Size(113, 17)
        Me.OptNonReplicated.TabIndex = 2
        Me.OptNonReplicated.Text = "Non Replicated"
        Me.OptNonReplicated.UseVisualStyleBackColor = True
        '
        'OptReplicated
        '
        Me.OptReplicated.AutoSize = True
        Me.OptReplicated.Checked = True
        Me.OptReplicated.Location = New System.Drawing.Point(8, 15)
        Me.OptReplicated.Name = "OptReplicated"
        Me.OptReplicated.Size = New System.Drawing.Size(86, 17)
        Me.OptReplicated.TabIndex = 1
        Me.OptReplicated.TabStop = True
        Me.OptReplicated.Text = "Replicated"
        Me.OptReplicated.UseVisualStyleBackColor = True
        '
        'OptReplicatedNoReplicated
        '
        Me.OptReplicatedNoReplicated.AutoSize = True
        Me.OptReplicatedNoReplicated.Location = New System.Drawing.Point(6, 54)
        Me.OptReplicatedNoReplicated.Name = "OptReplicatedNoReplicated"
        Me.OptReplicatedNoReplicated.Size = New System.Drawing.Size(233, 17)
        Me.OptReplicatedNoReplicated.TabIndex = 0
        Me.OptReplicatedNoReplicated.Text = "Both Replicated and Non Replicated"
        Me.OptReplicatedNoReplicated.UseVisualStyleBackColor = True
        Me.OptReplicatedNoReplicated.Visible = False
        '
        'btnDeleteTransactions
        '
        Me.btnDeleteTransactions.Enabled = False
        Me.btnDeleteTransactions.Image = CType(resources.GetObject("btnDeleteTransactions.Image"), System.Drawing.Image)
        Me.btnDeleteTransactions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteTransactions.Location = New System.Drawing.Point(843, 57)
        Me.btnDeleteTransactions.Name = "btnDeleteTransactions"
        Me.btnDeleteTransactions.Size = New System.Drawing.Size(166, 36)
        Me.btnDeleteTransactions.TabIndex = 16
        Me.btnDeleteTransactions.Text = "Delete Transactions"
        Me.btnDeleteTransactions.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkDeleteSale)
        Me.GroupBox8.Controls.Add(Me.dtpDeleteUpTo)
        Me.GroupBox8.Controls.Add(Me.Label2)
        Me.GroupBox8.Location = New System.Drawing.Point(480, 10)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(188, 83)
        Me.GroupBox8.TabIndex = 20
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Transactions Deletion Settings"
        '
        'chkDeleteSale
        '
        Me.chkDeleteSale.AutoSize = True
        Me.chkDeleteSale.Location = New System.Drawing.Point(12, 56)
        Me.chkDeleteSale.Name = "chkDeleteSale"
        Me.chkDeleteSale.Size = New System.Drawing.Size(81, 17)
        Me.chkDeleteSale.TabIndex = 17
        Me.chkDeleteSale.Text = "Delete Sale"
        Me.chkDeleteSale.UseVisualStyleBackColor = True
        '
        'dtpDeleteUpTo
        '
        Me.dtpDeleteUpTo.CustomFormat = "dd-MMM-yyyy"
        Me.dtpDeleteUpTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeleteUpTo.Location = New System.Drawing.Point(72, 25)
        Me.dtpDeleteUpTo.Name = "dtpDeleteUpTo"
        Me.dtpDeleteUpTo.Size = New System.Drawing.Size(108, 20)
        Me.dtpDeleteUpTo.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Till Date"
        '
        'btnDeleteSQLLog
        '
        Me.btnDeleteSQLLog.Image = CType(resources.GetObject("btnDeleteSQLLog.Image"), System.Drawing.Image)
        Me.btnDeleteSQLLog.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteSQLLog.Location = New System.Drawing.Point(674, 16)
        Me.btnDeleteSQLLog.Name = "btnDeleteSQLLog"
        Me.btnDeleteSQLLog.Size = New System.Drawing.Size(169, 36)
        Me.btnDeleteSQLLog.TabIndex = 15
        Me.btnDeleteSQLLog.Text = "Delete SQL Log"
        Me.btnDeleteSQLLog.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cboShops)
        Me.GroupBox6.Controls.Add(Me.optSelectedShops)
        Me.GroupBox6.Controls.Add(Me.optAllShops)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 50)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(466, 43)
        Me.GroupBox6.TabIndex = 18
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Shops Selection"
        '
        'cboShops
        '
        Me.cboShops.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShops.FormattingEnabled = True
        Me.cboShops.Location = New System.Drawing.Point(193, 14)
        Me.cboShops.Name = "cboShops"
        Me.cboShops.Size = New System.Drawing.Size(265, 21)
        Me.cboShops.TabIndex = 9
        Me.cboShops.Tag = "IsRequired"
        '
        'optSelectedShops
        '
        Me.optSelectedShops.AutoSize = True
        Me.optSelectedShops.Location = New System.Drawing.Point(87, 15)
        Me.optSelectedShops.Name = "optSelectedShops"
        Me.optSelectedShops.Size = New System.Drawing.Size(100, 17)
        Me.optSelectedShops.TabIndex = 2
        Me.optSelectedShops.TabStop = True
        Me.optSelectedShops.Text = "Selected Shops"
        Me.optSelectedShops.UseVisualStyleBackColor = True
        '
        'optAllShops
        '
        Me.optAllShops.AutoSize = True
        Me.optAllShops.Location = New System.Drawing.Point(8, 15)
        Me.optAllShops.Name = "optAllShops"
        Me.optAllShops.Size = New System.Drawing.Size(69, 17)
        Me.optAllShops.TabIndex = 1
        Me.optAllShops.TabStop = True
        Me.optAllShops.Text = "All Shops"
        Me.optAllShops.UseVisualStyleBackColor = True
        '
        'ShopTimer
        '
        Me.ShopTimer.Interval = 1000
        '
        'TransTimer
        '
        Me.TransTimer.Interval = 1000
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
        Me.Panel1.Location = New System.Drawing.Point(-1, 548)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 9
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(969, 1)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 1)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 1)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 1)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 1)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 1)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 1)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 1)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 1)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.AccessibleDescription = "Title"
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblTitle.Location = New System.Drawing.Point(4, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(189, 24)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Data Deletion Utility"
        '
        'frmDeleteTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmDeleteTransactions"
        Me.Text = "Data Deletion Utility"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTiming.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
