Partial Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArticleMovementReportMultipleShop))
        Me.UitabControl = New System.Windows.Forms.TabControl
        Me.tabCriteria = New System.Windows.Forms.TabPage
        Me.btnGenerateButton = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkProductGroup = New System.Windows.Forms.CheckBox
        Me.UilstShop = New uiListControl
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optNew = New System.Windows.Forms.RadioButton
        Me.optOld = New System.Windows.Forms.RadioButton
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.uiReportCriteria = New uiCtrlReportCriteria
        Me.tabResult = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.btnGridFormat = New System.Windows.Forms.Button
        Me.chkProductDetail = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnDeleteRowsEmpty = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optSummary = New System.Windows.Forms.RadioButton
        Me.optProductDetail = New System.Windows.Forms.RadioButton
        Me.grpView = New System.Windows.Forms.GroupBox
        Me.optBothView = New System.Windows.Forms.RadioButton
        Me.optCost = New System.Windows.Forms.RadioButton
        Me.optRetail = New System.Windows.Forms.RadioButton
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.optBoth = New System.Windows.Forms.RadioButton
        Me.optAmount = New System.Windows.Forms.RadioButton
        Me.optQuantity = New System.Windows.Forms.RadioButton
        Me.UiCtrlGridBar = New uiCtrlGridBar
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.UiCtrlReportTemplate1 = New uiCtrlReportTemplate
        Me.UitabControl.SuspendLayout()
        Me.tabCriteria.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.tabResult.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpView.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox14.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UitabControl
        '
        Me.UitabControl.Controls.Add(Me.tabCriteria)
        Me.UitabControl.Controls.Add(Me.tabResult)
        Me.UitabControl.Location = New System.Drawing.Point(13, 44)
        Me.UitabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.UitabControl.Name = "UitabControl"
        Me.UitabControl.Padding = New System.Drawing.Point(0, 0)
        Me.UitabControl.SelectedIndex = 0
        Me.UitabControl.Size = New System.Drawing.Size(1013, 512)
        Me.UitabControl.TabIndex = 13
        '
        'tabCriteria
        '
        Me.tabCriteria.Controls.Add(Me.btnGenerateButton)
        Me.tabCriteria.Controls.Add(Me.GroupBox5)
        Me.tabCriteria.Controls.Add(Me.GroupBox7)
        Me.tabCriteria.Controls.Add(Me.GroupBox10)
        Me.tabCriteria.Location = New System.Drawing.Point(4, 22)
        Me.tabCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.tabCriteria.Name = "tabCriteria"
        Me.tabCriteria.Size = New System.Drawing.Size(1005, 486)
        Me.tabCriteria.TabIndex = 0
        Me.tabCriteria.Text = "Criteria"
        Me.tabCriteria.UseVisualStyleBackColor = True
        '
        'btnGenerateButton
        '
        Me.btnGenerateButton.Location = New System.Drawing.Point(777, 445)
        Me.btnGenerateButton.Name = "btnGenerateButton"
        Me.btnGenerateButton.Size = New System.Drawing.Size(222, 39)
        Me.btnGenerateButton.TabIndex = 5
        Me.btnGenerateButton.Text = "Generate Report >>>>>>"
        Me.btnGenerateButton.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.chkProductGroup)
        Me.GroupBox5.Controls.Add(Me.UilstShop)
        Me.GroupBox5.Location = New System.Drawing.Point(776, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(233, 435)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'chkProductGroup
        '
        Me.chkProductGroup.AutoSize = True
        Me.chkProductGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProductGroup.Location = New System.Drawing.Point(6, 410)
        Me.chkProductGroup.Name = "chkProductGroup"
        Me.chkProductGroup.Size = New System.Drawing.Size(131, 17)
        Me.chkProductGroup.TabIndex = 12
        Me.chkProductGroup.Text = "Attribute Grouping"
        Me.chkProductGroup.UseVisualStyleBackColor = True
        '
        'UilstShop
        '
        Me.UilstShop.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UilstShop.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UilstShop.BackColor = System.Drawing.Color.Transparent
        Me.UilstShop.disableWhenChecked = False
        Me.UilstShop.HeadingLabelName = Nothing
        Me.UilstShop.HeadingText = "Shop Info"
        Me.UilstShop.Location = New System.Drawing.Point(6, 8)
        Me.UilstShop.Name = "UilstShop"
        Me.UilstShop.ShopOwnerID = Nothing
        Me.UilstShop.ShowAddNewButton = False
        Me.UilstShop.ShowInverse = True
        Me.UilstShop.ShowMagnifierButton = False
        Me.UilstShop.ShowNoCheck = False
        Me.UilstShop.ShowResetAllButton = False
        Me.UilstShop.ShowSelectall = True
        Me.UilstShop.Size = New System.Drawing.Size(217, 386)
        Me.UilstShop.TabIndex = 0
        Me.UilstShop.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox7.Controls.Add(Me.GroupBox1)
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(765, 64)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optNew)
        Me.GroupBox1.Controls.Add(Me.optOld)
        Me.GroupBox1.Location = New System.Drawing.Point(623, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(135, 42)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calculation Method"
        Me.GroupBox1.Visible = False
        '
        'optNew
        '
        Me.optNew.AutoSize = True
        Me.optNew.Checked = True
        Me.optNew.Location = New System.Drawing.Point(26, 19)
        Me.optNew.Name = "optNew"
        Me.optNew.Size = New System.Drawing.Size(47, 17)
        Me.optNew.TabIndex = 1
        Me.optNew.TabStop = True
        Me.optNew.Text = "New"
        Me.optNew.UseVisualStyleBackColor = True
        '
        'optOld
        '
        Me.optOld.AutoSize = True
        Me.optOld.Location = New System.Drawing.Point(79, 19)
        Me.optOld.Name = "optOld"
        Me.optOld.Size = New System.Drawing.Size(41, 17)
        Me.optOld.TabIndex = 1
        Me.optOld.Text = "Old"
        Me.optOld.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.dtToDate)
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.dtFromDate)
        Me.GroupBox9.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(250, 43)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Date Range"
        '
        'dtToDate
        '
        Me.dtToDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToDate.Location = New System.Drawing.Point(123, 17)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(118, 20)
        Me.dtToDate.TabIndex = 2
        Me.dtToDate.Value = New Date(2009, 1, 6, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(106, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "_"
        '
        'dtFromDate
        '
        Me.dtFromDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(6, 17)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtFromDate.TabIndex = 0
        Me.dtFromDate.Value = New Date(2009, 1, 6, 0, 0, 0, 0)
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.uiReportCriteria)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(5, 76)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(767, 409)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        '
        'uiReportCriteria
        '
        Me.uiReportCriteria.BackColor = System.Drawing.Color.Transparent
        Me.uiReportCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiReportCriteria.Location = New System.Drawing.Point(6, 19)
        Me.uiReportCriteria.Name = "uiReportCriteria"
        Me.uiReportCriteria.Size = New System.Drawing.Size(752, 386)
        Me.uiReportCriteria.TabIndex = 0
        Me.uiReportCriteria.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tabResult
        '
        Me.tabResult.Controls.Add(Me.GroupBox11)
        Me.tabResult.Location = New System.Drawing.Point(4, 22)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.Size = New System.Drawing.Size(1005, 486)
        Me.tabResult.TabIndex = 1
        Me.tabResult.Text = "Result"
        Me.tabResult.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.btnGridFormat)
        Me.GroupBox11.Controls.Add(Me.chkProductDetail)
        Me.GroupBox11.Controls.Add(Me.Button1)
        Me.GroupBox11.Controls.Add(Me.btnDeleteRowsEmpty)
        Me.GroupBox11.Controls.Add(Me.GroupBox3)
        Me.GroupBox11.Controls.Add(Me.grpView)
        Me.GroupBox11.Controls.Add(Me.grdAllRecords)
        Me.GroupBox11.Controls.Add(Me.GroupBox14)
        Me.GroupBox11.Controls.Add(Me.UiCtrlGridBar)
        Me.GroupBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1011, 497)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        '
        'btnGridFormat
        '
        Me.btnGridFormat.Location = New System.Drawing.Point(727, 67)
        Me.btnGridFormat.Name = "btnGridFormat"
        Me.btnGridFormat.Size = New System.Drawing.Size(107, 23)
        Me.btnGridFormat.TabIndex = 10
        Me.btnGridFormat.Text = "Highlight Data"
        Me.btnGridFormat.UseVisualStyleBackColor = True
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(874, 80)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(119, 18)
        Me.chkProductDetail.TabIndex = 9
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(730, 440)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(134, 35)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Hide Zero Cols"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnDeleteRowsEmpty
        '
        Me.btnDeleteRowsEmpty.Location = New System.Drawing.Point(865, 440)
        Me.btnDeleteRowsEmpty.Name = "btnDeleteRowsEmpty"
        Me.btnDeleteRowsEmpty.Size = New System.Drawing.Size(134, 35)
        Me.btnDeleteRowsEmpty.TabIndex = 7
        Me.btnDeleteRowsEmpty.Text = "Delete Empty Rows"
        Me.btnDeleteRowsEmpty.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.optSummary)
        Me.GroupBox3.Controls.Add(Me.optProductDetail)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 53)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 45)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Report Type"
        '
        'optSummary
        '
        Me.optSummary.AutoSize = True
        Me.optSummary.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSummary.Location = New System.Drawing.Point(126, 19)
        Me.optSummary.Name = "optSummary"
        Me.optSummary.Size = New System.Drawing.Size(81, 17)
        Me.optSummary.TabIndex = 1
        Me.optSummary.Text = "Summary"
        Me.optSummary.UseVisualStyleBackColor = True
        '
        'optProductDetail
        '
        Me.optProductDetail.AutoSize = True
        Me.optProductDetail.Checked = True
        Me.optProductDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optProductDetail.Location = New System.Drawing.Point(15, 19)
        Me.optProductDetail.Name = "optProductDetail"
        Me.optProductDetail.Size = New System.Drawing.Size(105, 17)
        Me.optProductDetail.TabIndex = 0
        Me.optProductDetail.TabStop = True
        Me.optProductDetail.Text = "Product Detail"
        Me.optProductDetail.UseVisualStyleBackColor = True
        '
        'grpView
        '
        Me.grpView.BackColor = System.Drawing.SystemColors.Control
        Me.grpView.Controls.Add(Me.optBothView)
        Me.grpView.Controls.Add(Me.optCost)
        Me.grpView.Controls.Add(Me.optRetail)
        Me.grpView.Location = New System.Drawing.Point(483, 53)
        Me.grpView.Name = "grpView"
        Me.grpView.Size = New System.Drawing.Size(216, 45)
        Me.grpView.TabIndex = 3
        Me.grpView.TabStop = False
        Me.grpView.Text = "View Option"
        '
        'optBothView
        '
        Me.optBothView.AutoSize = True
        Me.optBothView.Checked = True
        Me.optBothView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBothView.Location = New System.Drawing.Point(153, 19)
        Me.optBothView.Name = "optBothView"
        Me.optBothView.Size = New System.Drawing.Size(51, 17)
        Me.optBothView.TabIndex = 2
        Me.optBothView.TabStop = True
        Me.optBothView.Text = "Both"
        Me.optBothView.UseVisualStyleBackColor = True
        '
        'optCost
        '
        Me.optCost.AutoSize = True
        Me.optCost.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCost.Location = New System.Drawing.Point(87, 19)
        Me.optCost.Name = "optCost"
        Me.optCost.Size = New System.Drawing.Size(51, 17)
        Me.optCost.TabIndex = 1
        Me.optCost.Text = "Cost"
        Me.optCost.UseVisualStyleBackColor = True
        '
        'optRetail
        '
        Me.optRetail.AutoSize = True
        Me.optRetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRetail.Location = New System.Drawing.Point(15, 19)
        Me.optRetail.Name = "optRetail"
        Me.optRetail.Size = New System.Drawing.Size(57, 17)
        Me.optRetail.TabIndex = 0
        Me.optRetail.Text = "Retail"
        Me.optRetail.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.AlternatingColors = True
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdAllRecords.DesignTimeLayout = GridEXLayout1
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grdAllRecords.FrozenColumns = 11
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(5, 104)
        Me.grdAllRecords.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(990, 330)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ColumnNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox14.Controls.Add(Me.optBoth)
        Me.GroupBox14.Controls.Add(Me.optAmount)
        Me.GroupBox14.Controls.Add(Me.optQuantity)
        Me.GroupBox14.Location = New System.Drawing.Point(228, 53)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(251, 45)
        Me.GroupBox14.TabIndex = 0
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Report Detail"
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Checked = True
        Me.optBoth.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBoth.Location = New System.Drawing.Point(185, 19)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(51, 17)
        Me.optBoth.TabIndex = 2
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Both"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'optAmount
        '
        Me.optAmount.AutoSize = True
        Me.optAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAmount.Location = New System.Drawing.Point(102, 19)
        Me.optAmount.Name = "optAmount"
        Me.optAmount.Size = New System.Drawing.Size(69, 17)
        Me.optAmount.TabIndex = 1
        Me.optAmount.Text = "Amount"
        Me.optAmount.UseVisualStyleBackColor = True
        '
        'optQuantity
        '
        Me.optQuantity.AutoSize = True
        Me.optQuantity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optQuantity.Location = New System.Drawing.Point(15, 19)
        Me.optQuantity.Name = "optQuantity"
        Me.optQuantity.Size = New System.Drawing.Size(73, 17)
        Me.optQuantity.TabIndex = 0
        Me.optQuantity.Text = "Quantity"
        Me.optQuantity.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar
        '
        Me.UiCtrlGridBar.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBar.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar.Name = "UiCtrlGridBar"
        Me.UiCtrlGridBar.Size = New System.Drawing.Size(998, 28)
        Me.UiCtrlGridBar.TabIndex = 1
        Me.UiCtrlGridBar.TabStop = False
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
        Me.Panel1.TabIndex = 14
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 16
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 7
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 15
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
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, -1)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 14
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 9
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 13
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 10
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 11
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(451, 24)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "E - 17 Article Movement Report for Single Shop"
        '
        'UiCtrlReportTemplate1
        '
        Me.UiCtrlReportTemplate1.AdvanceComments = ""
        Me.UiCtrlReportTemplate1.AdvanceQuery = ""
        Me.UiCtrlReportTemplate1.CategoryIDs = ""
        Me.UiCtrlReportTemplate1.Control = Me.uiReportCriteria
        Me.UiCtrlReportTemplate1.EndDateTimePicker = Me.dtToDate
        Me.UiCtrlReportTemplate1.Form = Me
        Me.UiCtrlReportTemplate1.FromDate = Nothing
        Me.UiCtrlReportTemplate1.GroupIDs = ""
        Me.UiCtrlReportTemplate1.HashTable = Nothing
        Me.UiCtrlReportTemplate1.IsBasicReport = False
        Me.UiCtrlReportTemplate1.LineItemIDs = ""
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(791, 42)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Me.UilstShop
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(235, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Me.dtFromDate
        Me.UiCtrlReportTemplate1.TabIndex = 16
        Me.UiCtrlReportTemplate1.TemplateID = CType(0, Long)
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'frmArticleMovementReportMultipleShop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UitabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArticleMovementReportMultipleShop"
        Me.Text = "E-17 Article Movement Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UitabControl.ResumeLayout(False)
        Me.tabCriteria.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.tabResult.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpView.ResumeLayout(False)
        Me.grpView.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
