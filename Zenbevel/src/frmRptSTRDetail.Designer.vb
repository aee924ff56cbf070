<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRptSTRDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkProductDetail = New System.Windows.Forms.CheckBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar = New uiCtrlGridBar()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.TabSTRDetail = New System.Windows.Forms.TabControl()
        Me.TabPgCriteria = New System.Windows.Forms.TabPage()
        Me.chkProductGroup = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ctrlProductSelection = New uiCtrlReportCriteria()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstReceiveShopInfo = New uiListControl()
        Me.grpShopInfo = New System.Windows.Forms.GroupBox()
        Me.lstDispatchShopInfo = New uiListControl()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblSTRStatusFilter = New System.Windows.Forms.Label()
        Me.ddlSTRStatusFilter = New System.Windows.Forms.ComboBox()
        Me.grpShowValues = New System.Windows.Forms.GroupBox()
        Me.optBothRC = New System.Windows.Forms.RadioButton()
        Me.optRetail = New System.Windows.Forms.RadioButton()
        Me.optCost = New System.Windows.Forms.RadioButton()
        Me.grpFilterDateRange = New System.Windows.Forms.GroupBox()
        Me.optReceive = New System.Windows.Forms.RadioButton()
        Me.optIssue = New System.Windows.Forms.RadioButton()
        Me.optDispatch = New System.Windows.Forms.RadioButton()
        Me.chkAllSTR = New System.Windows.Forms.CheckBox()
        Me.chkAllDate = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtMasterSTRTo = New System.Windows.Forms.TextBox()
        Me.txtMasterSTRFrom = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGenerateReport = New System.Windows.Forms.Button()
        Me.TabPgResult = New System.Windows.Forms.TabPage()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.UiCtrlReportTemplate = New uiCtrlReportTemplate()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.optSTRWise = New System.Windows.Forms.RadioButton()
        Me.optItemWise = New System.Windows.Forms.RadioButton()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSTRDetail.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpShowValues.SuspendLayout()
        Me.grpFilterDateRange.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(5, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(225, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "D-12 STR Detail Report"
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkProductDetail)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 485)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(6, 19)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(119, 18)
        Me.chkProductDetail.TabIndex = 5
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.DefaultBackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.Enable
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 47)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 432)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar
        '
        Me.UiCtrlGridBar.Location = New System.Drawing.Point(131, 14)
        Me.UiCtrlGridBar.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar.Name = "UiCtrlGridBar"
        Me.UiCtrlGridBar.Size = New System.Drawing.Size(874, 28)
        Me.UiCtrlGridBar.TabIndex = 1
        Me.UiCtrlGridBar.TabStop = False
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
        'TabSTRDetail
        '
        Me.TabSTRDetail.Controls.Add(Me.TabPgCriteria)
        Me.TabSTRDetail.Controls.Add(Me.TabPgResult)
        Me.TabSTRDetail.Location = New System.Drawing.Point(1, 37)
        Me.TabSTRDetail.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSTRDetail.Name = "TabSTRDetail"
        Me.TabSTRDetail.Padding = New System.Drawing.Point(0, 0)
        Me.TabSTRDetail.SelectedIndex = 0
        Me.TabSTRDetail.Size = New System.Drawing.Size(1028, 518)
        Me.TabSTRDetail.TabIndex = 1
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.chkProductGroup)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox6)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Controls.Add(Me.grpShopInfo)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 492)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'chkProductGroup
        '
        Me.chkProductGroup.AutoSize = True
        Me.chkProductGroup.Location = New System.Drawing.Point(663, 460)
        Me.chkProductGroup.Name = "chkProductGroup"
        Me.chkProductGroup.Size = New System.Drawing.Size(111, 17)
        Me.chkProductGroup.TabIndex = 3
        Me.chkProductGroup.Text = "Attribute Grouping"
        Me.chkProductGroup.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(7, 111)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(767, 337)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(6, 19)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(752, 312)
        Me.ctrlProductSelection.TabIndex = 0
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.lstReceiveShopInfo)
        Me.GroupBox1.Location = New System.Drawing.Point(778, 225)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(235, 218)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'lstReceiveShopInfo
        '
        Me.lstReceiveShopInfo.AddWhichConfiguration = Utility.EnumProjectForms.ALL
        Me.lstReceiveShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstReceiveShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstReceiveShopInfo.disableWhenChecked = False
        Me.lstReceiveShopInfo.HeadingLabelName = Nothing
        Me.lstReceiveShopInfo.HeadingText = "Receive Shop Info"
        Me.lstReceiveShopInfo.Location = New System.Drawing.Point(4, 9)
        Me.lstReceiveShopInfo.Name = "lstReceiveShopInfo"
        Me.lstReceiveShopInfo.ShopOwnerID = Nothing
        Me.lstReceiveShopInfo.ShowAddNewButton = False
        Me.lstReceiveShopInfo.ShowInverse = True
        Me.lstReceiveShopInfo.ShowMagnifierButton = True
        Me.lstReceiveShopInfo.ShowNoCheck = False
        Me.lstReceiveShopInfo.ShowResetAllButton = True
        Me.lstReceiveShopInfo.ShowSelectall = True
        Me.lstReceiveShopInfo.Size = New System.Drawing.Size(225, 199)
        Me.lstReceiveShopInfo.TabIndex = 0
        Me.lstReceiveShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.lstDispatchShopInfo)
        Me.grpShopInfo.Location = New System.Drawing.Point(778, 4)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Size = New System.Drawing.Size(235, 215)
        Me.grpShopInfo.TabIndex = 2
        Me.grpShopInfo.TabStop = False
        '
        'lstDispatchShopInfo
        '
        Me.lstDispatchShopInfo.AddWhichConfiguration = Utility.EnumProjectForms.ALL
        Me.lstDispatchShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstDispatchShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstDispatchShopInfo.disableWhenChecked = False
        Me.lstDispatchShopInfo.HeadingLabelName = Nothing
        Me.lstDispatchShopInfo.HeadingText = "Dispatch Shop Info"
        Me.lstDispatchShopInfo.Location = New System.Drawing.Point(4, 10)
        Me.lstDispatchShopInfo.Name = "lstDispatchShopInfo"
        Me.lstDispatchShopInfo.ShopOwnerID = Nothing
        Me.lstDispatchShopInfo.ShowAddNewButton = False
        Me.lstDispatchShopInfo.ShowInverse = True
        Me.lstDispatchShopInfo.ShowMagnifierButton = True
        Me.lstDispatchShopInfo.ShowNoCheck = False
        Me.lstDispatchShopInfo.ShowResetAllButton = True
        Me.lstDispatchShopInfo.ShowSelectall = True
        Me.lstDispatchShopInfo.Size = New System.Drawing.Size(225, 199)
        Me.lstDispatchShopInfo.TabIndex = 0
        Me.lstDispatchShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.GroupBox8)
        Me.GroupBox3.Controls.Add(Me.GroupBox7)
        Me.GroupBox3.Controls.Add(Me.grpShowValues)
        Me.GroupBox3.Controls.Add(Me.grpFilterDateRange)
        Me.GroupBox3.Controls.Add(Me.chkAllSTR)
        Me.GroupBox3.Controls.Add(Me.chkAllDate)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(768, 103)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox7.Controls.Add(Me.lblSTRStatusFilter)
        Me.GroupBox7.Controls.Add(Me.ddlSTRStatusFilter)
        Me.GroupBox7.Location = New System.Drawing.Point(514, 10)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(248, 45)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        '
        'lblSTRStatusFilter
        '
        Me.lblSTRStatusFilter.Location = New System.Drawing.Point(6, 20)
        Me.lblSTRStatusFilter.Name = "lblSTRStatusFilter"
        Me.lblSTRStatusFilter.Size = New System.Drawing.Size(66, 16)
        Me.lblSTRStatusFilter.TabIndex = 0
        Me.lblSTRStatusFilter.Text = "STR Status"
        '
        'ddlSTRStatusFilter
        '
        Me.ddlSTRStatusFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSTRStatusFilter.FormattingEnabled = True
        Me.ddlSTRStatusFilter.Location = New System.Drawing.Point(72, 16)
        Me.ddlSTRStatusFilter.Name = "ddlSTRStatusFilter"
        Me.ddlSTRStatusFilter.Size = New System.Drawing.Size(169, 21)
        Me.ddlSTRStatusFilter.TabIndex = 1
        Me.ddlSTRStatusFilter.Tag = "IsRequired"
        '
        'grpShowValues
        '
        Me.grpShowValues.Controls.Add(Me.optBothRC)
        Me.grpShowValues.Controls.Add(Me.optRetail)
        Me.grpShowValues.Controls.Add(Me.optCost)
        Me.grpShowValues.Location = New System.Drawing.Point(6, 57)
        Me.grpShowValues.Name = "grpShowValues"
        Me.grpShowValues.Size = New System.Drawing.Size(249, 39)
        Me.grpShowValues.TabIndex = 4
        Me.grpShowValues.TabStop = False
        '
        'optBothRC
        '
        Me.optBothRC.AutoSize = True
        Me.optBothRC.Checked = True
        Me.optBothRC.Location = New System.Drawing.Point(193, 13)
        Me.optBothRC.Name = "optBothRC"
        Me.optBothRC.Size = New System.Drawing.Size(47, 17)
        Me.optBothRC.TabIndex = 2
        Me.optBothRC.TabStop = True
        Me.optBothRC.Text = "Both"
        Me.optBothRC.UseVisualStyleBackColor = True
        '
        'optRetail
        '
        Me.optRetail.AutoSize = True
        Me.optRetail.Location = New System.Drawing.Point(9, 13)
        Me.optRetail.Name = "optRetail"
        Me.optRetail.Size = New System.Drawing.Size(79, 17)
        Me.optRetail.TabIndex = 0
        Me.optRetail.Text = "Retail Price"
        Me.optRetail.UseVisualStyleBackColor = True
        '
        'optCost
        '
        Me.optCost.AutoSize = True
        Me.optCost.Location = New System.Drawing.Point(104, 13)
        Me.optCost.Name = "optCost"
        Me.optCost.Size = New System.Drawing.Size(73, 17)
        Me.optCost.TabIndex = 1
        Me.optCost.Text = "Cost Price"
        Me.optCost.UseVisualStyleBackColor = True
        '
        'grpFilterDateRange
        '
        Me.grpFilterDateRange.Controls.Add(Me.optReceive)
        Me.grpFilterDateRange.Controls.Add(Me.optIssue)
        Me.grpFilterDateRange.Controls.Add(Me.optDispatch)
        Me.grpFilterDateRange.Location = New System.Drawing.Point(268, 57)
        Me.grpFilterDateRange.Name = "grpFilterDateRange"
        Me.grpFilterDateRange.Size = New System.Drawing.Size(240, 39)
        Me.grpFilterDateRange.TabIndex = 5
        Me.grpFilterDateRange.TabStop = False
        '
        'optReceive
        '
        Me.optReceive.AutoSize = True
        Me.optReceive.Location = New System.Drawing.Point(167, 13)
        Me.optReceive.Name = "optReceive"
        Me.optReceive.Size = New System.Drawing.Size(65, 17)
        Me.optReceive.TabIndex = 2
        Me.optReceive.Text = "Receive"
        Me.optReceive.UseVisualStyleBackColor = True
        '
        'optIssue
        '
        Me.optIssue.AutoSize = True
        Me.optIssue.Checked = True
        Me.optIssue.Location = New System.Drawing.Point(12, 13)
        Me.optIssue.Name = "optIssue"
        Me.optIssue.Size = New System.Drawing.Size(50, 17)
        Me.optIssue.TabIndex = 0
        Me.optIssue.TabStop = True
        Me.optIssue.Text = "Issue"
        Me.optIssue.UseVisualStyleBackColor = True
        '
        'optDispatch
        '
        Me.optDispatch.AutoSize = True
        Me.optDispatch.Location = New System.Drawing.Point(81, 13)
        Me.optDispatch.Name = "optDispatch"
        Me.optDispatch.Size = New System.Drawing.Size(67, 17)
        Me.optDispatch.TabIndex = 1
        Me.optDispatch.Text = "Dispatch"
        Me.optDispatch.UseVisualStyleBackColor = True
        '
        'chkAllSTR
        '
        Me.chkAllSTR.Checked = True
        Me.chkAllSTR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllSTR.Location = New System.Drawing.Point(278, 9)
        Me.chkAllSTR.Name = "chkAllSTR"
        Me.chkAllSTR.Size = New System.Drawing.Size(113, 17)
        Me.chkAllSTR.TabIndex = 2
        Me.chkAllSTR.Text = "All STR Master"
        Me.chkAllSTR.UseVisualStyleBackColor = True
        '
        'chkAllDate
        '
        Me.chkAllDate.Location = New System.Drawing.Point(15, 8)
        Me.chkAllDate.Name = "chkAllDate"
        Me.chkAllDate.Size = New System.Drawing.Size(68, 17)
        Me.chkAllDate.TabIndex = 0
        Me.chkAllDate.Text = "All Dates"
        Me.chkAllDate.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.dtpToDate)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.dtpFromDate)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(249, 45)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(144, 16)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(97, 20)
        Me.dtpToDate.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(117, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "_"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(6, 17)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(97, 20)
        Me.dtpFromDate.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.txtMasterSTRTo)
        Me.GroupBox5.Controls.Add(Me.txtMasterSTRFrom)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Location = New System.Drawing.Point(268, 10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(240, 45)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'txtMasterSTRTo
        '
        Me.txtMasterSTRTo.Enabled = False
        Me.txtMasterSTRTo.Location = New System.Drawing.Point(133, 16)
        Me.txtMasterSTRTo.Name = "txtMasterSTRTo"
        Me.txtMasterSTRTo.Size = New System.Drawing.Size(100, 20)
        Me.txtMasterSTRTo.TabIndex = 2
        '
        'txtMasterSTRFrom
        '
        Me.txtMasterSTRFrom.Enabled = False
        Me.txtMasterSTRFrom.Location = New System.Drawing.Point(6, 16)
        Me.txtMasterSTRFrom.Name = "txtMasterSTRFrom"
        Me.txtMasterSTRFrom.Size = New System.Drawing.Size(100, 20)
        Me.txtMasterSTRFrom.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(113, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "_"
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(780, 449)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(234, 39)
        Me.btnGenerateReport.TabIndex = 4
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.GroupBox2)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Size = New System.Drawing.Size(1020, 492)
        Me.TabPgResult.TabIndex = 1
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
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
        Me.Panel1.Location = New System.Drawing.Point(0, 553)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 4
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
        'UiCtrlReportTemplate
        '
        Me.UiCtrlReportTemplate.AdvanceComments = ""
        Me.UiCtrlReportTemplate.AdvanceQuery = ""
        Me.UiCtrlReportTemplate.CategoryIDs = ""
        Me.UiCtrlReportTemplate.Control = Nothing
        Me.UiCtrlReportTemplate.EndDateTimePicker = Nothing
        Me.UiCtrlReportTemplate.Form = Me
        Me.UiCtrlReportTemplate.FromDate = Nothing
        Me.UiCtrlReportTemplate.GroupIDs = ""
        Me.UiCtrlReportTemplate.HashTable = Nothing
        Me.UiCtrlReportTemplate.IsBasicReport = False
        Me.UiCtrlReportTemplate.LineItemIDs = ""
        Me.UiCtrlReportTemplate.Location = New System.Drawing.Point(755, 35)
        Me.UiCtrlReportTemplate.Name = "UiCtrlReportTemplate"
        Me.UiCtrlReportTemplate.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate.ReportHeader = ""
        Me.UiCtrlReportTemplate.ReportReference = ""
        Me.UiCtrlReportTemplate.SalePersonIDs = ""
        Me.UiCtrlReportTemplate.SalePersonList = Nothing
        Me.UiCtrlReportTemplate.ShopIDs = ""
        Me.UiCtrlReportTemplate.ShopList = Nothing
        Me.UiCtrlReportTemplate.Size = New System.Drawing.Size(264, 22)
        Me.UiCtrlReportTemplate.StartDateTimePicker = Nothing
        Me.UiCtrlReportTemplate.TabIndex = 6
        Me.UiCtrlReportTemplate.TemplateID = CType(0, Long)
        Me.UiCtrlReportTemplate.TemplateName = ""
        Me.UiCtrlReportTemplate.ToDate = Nothing
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.optSTRWise)
        Me.GroupBox8.Controls.Add(Me.optItemWise)
        Me.GroupBox8.Location = New System.Drawing.Point(514, 57)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(240, 39)
        Me.GroupBox8.TabIndex = 6
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Report Type"
        '
        'optSTRWise
        '
        Me.optSTRWise.AutoSize = True
        Me.optSTRWise.Checked = True
        Me.optSTRWise.Location = New System.Drawing.Point(17, 14)
        Me.optSTRWise.Name = "optSTRWise"
        Me.optSTRWise.Size = New System.Drawing.Size(71, 17)
        Me.optSTRWise.TabIndex = 0
        Me.optSTRWise.TabStop = True
        Me.optSTRWise.Text = "STR wise"
        Me.optSTRWise.UseVisualStyleBackColor = True
        '
        'optItemWise
        '
        Me.optItemWise.AutoSize = True
        Me.optItemWise.Location = New System.Drawing.Point(143, 14)
        Me.optItemWise.Name = "optItemWise"
        Me.optItemWise.Size = New System.Drawing.Size(69, 17)
        Me.optItemWise.TabIndex = 1
        Me.optItemWise.Text = "Item wise"
        Me.optItemWise.UseVisualStyleBackColor = True
        '
        'frmRptSTRDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 734)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UiCtrlReportTemplate)
        Me.Controls.Add(Me.TabSTRDetail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmRptSTRDetail"
        Me.Text = "D-12 STR Detail Report"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSTRDetail.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.TabPgCriteria.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.grpShowValues.ResumeLayout(False)
        Me.grpShowValues.PerformLayout()
        Me.grpFilterDateRange.ResumeLayout(False)
        Me.grpFilterDateRange.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPgResult.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar As uiCtrlGridBar
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents TabSTRDetail As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents UiCtrlReportTemplate As uiCtrlReportTemplate
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMasterSTRTo As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterSTRFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllSTR As System.Windows.Forms.CheckBox
    Friend WithEvents grpFilterDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents optReceive As System.Windows.Forms.RadioButton
    Friend WithEvents optIssue As System.Windows.Forms.RadioButton
    Friend WithEvents optDispatch As System.Windows.Forms.RadioButton
    Friend WithEvents grpShowValues As System.Windows.Forms.GroupBox
    Friend WithEvents optBothRC As System.Windows.Forms.RadioButton
    Friend WithEvents optRetail As System.Windows.Forms.RadioButton
    Friend WithEvents optCost As System.Windows.Forms.RadioButton
    Friend WithEvents lblSTRStatusFilter As System.Windows.Forms.Label
    Friend WithEvents ddlSTRStatusFilter As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As uiCtrlReportCriteria
    Friend WithEvents lstDispatchShopInfo As uiListControl
    Friend WithEvents lstReceiveShopInfo As uiListControl
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductGroup As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents optSTRWise As System.Windows.Forms.RadioButton
    Friend WithEvents optItemWise As System.Windows.Forms.RadioButton
End Class
