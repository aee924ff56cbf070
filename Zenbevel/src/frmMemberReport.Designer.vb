<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberReport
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemberReport))
        Me.Label2 = New System.Windows.Forms.Label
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
        Me.TabCategoryWiseSalesReport = New System.Windows.Forms.TabControl
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.grpShopInfo = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.grpStatus = New System.Windows.Forms.GroupBox
        Me.chkApplied = New System.Windows.Forms.CheckBox
        Me.chkActive = New System.Windows.Forms.CheckBox
        Me.grpPercentage = New System.Windows.Forms.GroupBox
        Me.chkMemberCode = New System.Windows.Forms.CheckBox
        Me.chkMember = New System.Windows.Forms.CheckBox
        Me.grpMemberCode = New System.Windows.Forms.GroupBox
        Me.txtMemberCode = New System.Windows.Forms.TextBox
        Me.grpMember = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpMemberFromDate = New System.Windows.Forms.DateTimePicker
        Me.dtpMemberToDate = New System.Windows.Forms.DateTimePicker
        Me.chkSaleDate = New System.Windows.Forms.CheckBox
        Me.grpSales = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSale2 = New System.Windows.Forms.TextBox
        Me.txtSale1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpSaleDateFrom = New System.Windows.Forms.DateTimePicker
        Me.dtpSaleDateTo = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlReportTemplate1 = New Zenbevel.uiCtrlReportTemplate()
        Me.lstShopInfo = New Zenbevel.uiListControl()
        Me.lstPercent = New Zenbevel.uiListControl()
        Me.lstArea = New Zenbevel.uiListControl()
        Me.lstCity = New Zenbevel.uiListControl()
        Me.lstGroups = New Zenbevel.uiListControl()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.Panel1.SuspendLayout()
        Me.TabCategoryWiseSalesReport.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpStatus.SuspendLayout()
        Me.grpPercentage.SuspendLayout()
        Me.grpMemberCode.SuspendLayout()
        Me.grpMember.SuspendLayout()
        Me.grpSales.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(4, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(217, 24)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "H-01 Customer Report"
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
        Me.Panel1.TabIndex = 11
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
        'TabCategoryWiseSalesReport
        '
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgCriteria)
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgResult)
        Me.TabCategoryWiseSalesReport.Location = New System.Drawing.Point(0, 29)
        Me.TabCategoryWiseSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCategoryWiseSalesReport.Name = "TabCategoryWiseSalesReport"
        Me.TabCategoryWiseSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.SelectedIndex = 0
        Me.TabCategoryWiseSalesReport.Size = New System.Drawing.Size(1028, 529)
        Me.TabCategoryWiseSalesReport.TabIndex = 0
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Controls.Add(Me.grpShopInfo)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 503)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(776, 461)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(237, 39)
        Me.btnGenerateReport.TabIndex = 3
        Me.btnGenerateReport.Text = "Generate Report >>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.lstShopInfo)
        Me.grpShopInfo.Location = New System.Drawing.Point(776, 6)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Size = New System.Drawing.Size(237, 450)
        Me.grpShopInfo.TabIndex = 2
        Me.grpShopInfo.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.chkStatus)
        Me.GroupBox3.Controls.Add(Me.grpStatus)
        Me.GroupBox3.Controls.Add(Me.grpPercentage)
        Me.GroupBox3.Controls.Add(Me.chkMemberCode)
        Me.GroupBox3.Controls.Add(Me.chkMember)
        Me.GroupBox3.Controls.Add(Me.grpMemberCode)
        Me.GroupBox3.Controls.Add(Me.grpMember)
        Me.GroupBox3.Controls.Add(Me.chkSaleDate)
        Me.GroupBox3.Controls.Add(Me.grpSales)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(767, 122)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'chkStatus
        '
        Me.chkStatus.AutoSize = True
        Me.chkStatus.Location = New System.Drawing.Point(494, 8)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(56, 17)
        Me.chkStatus.TabIndex = 0
        Me.chkStatus.Text = "Status"
        Me.chkStatus.UseVisualStyleBackColor = True
        '
        'grpStatus
        '
        Me.grpStatus.Controls.Add(Me.chkApplied)
        Me.grpStatus.Controls.Add(Me.chkActive)
        Me.grpStatus.Location = New System.Drawing.Point(488, 8)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(138, 40)
        Me.grpStatus.TabIndex = 2
        Me.grpStatus.TabStop = False
        '
        'chkApplied
        '
        Me.chkApplied.AutoSize = True
        Me.chkApplied.Location = New System.Drawing.Point(68, 19)
        Me.chkApplied.Name = "chkApplied"
        Me.chkApplied.Size = New System.Drawing.Size(61, 17)
        Me.chkApplied.TabIndex = 2
        Me.chkApplied.Text = "Applied"
        Me.chkApplied.UseVisualStyleBackColor = True
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(6, 19)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 1
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'grpPercentage
        '
        Me.grpPercentage.Controls.Add(Me.lstPercent)
        Me.grpPercentage.Location = New System.Drawing.Point(632, 8)
        Me.grpPercentage.Name = "grpPercentage"
        Me.grpPercentage.Size = New System.Drawing.Size(127, 114)
        Me.grpPercentage.TabIndex = 4
        Me.grpPercentage.TabStop = False
        Me.grpPercentage.Text = "Percentage"
        '
        'chkMemberCode
        '
        Me.chkMemberCode.AutoSize = True
        Me.chkMemberCode.Location = New System.Drawing.Point(494, 47)
        Me.chkMemberCode.Name = "chkMemberCode"
        Me.chkMemberCode.Size = New System.Drawing.Size(92, 17)
        Me.chkMemberCode.TabIndex = 0
        Me.chkMemberCode.Text = "Member Code"
        Me.chkMemberCode.UseVisualStyleBackColor = True
        '
        'chkMember
        '
        Me.chkMember.AutoSize = True
        Me.chkMember.Location = New System.Drawing.Point(15, 8)
        Me.chkMember.Name = "chkMember"
        Me.chkMember.Size = New System.Drawing.Size(109, 17)
        Me.chkMember.TabIndex = 0
        Me.chkMember.Text = "Membership Date"
        Me.chkMember.UseVisualStyleBackColor = True
        '
        'grpMemberCode
        '
        Me.grpMemberCode.Controls.Add(Me.txtMemberCode)
        Me.grpMemberCode.Location = New System.Drawing.Point(488, 49)
        Me.grpMemberCode.Name = "grpMemberCode"
        Me.grpMemberCode.Size = New System.Drawing.Size(138, 40)
        Me.grpMemberCode.TabIndex = 3
        Me.grpMemberCode.TabStop = False
        '
        'txtMemberCode
        '
        Me.txtMemberCode.Location = New System.Drawing.Point(6, 16)
        Me.txtMemberCode.Name = "txtMemberCode"
        Me.txtMemberCode.Size = New System.Drawing.Size(126, 20)
        Me.txtMemberCode.TabIndex = 1
        '
        'grpMember
        '
        Me.grpMember.Controls.Add(Me.Label3)
        Me.grpMember.Controls.Add(Me.Label1)
        Me.grpMember.Controls.Add(Me.dtpMemberFromDate)
        Me.grpMember.Controls.Add(Me.dtpMemberToDate)
        Me.grpMember.Location = New System.Drawing.Point(6, 8)
        Me.grpMember.Name = "grpMember"
        Me.grpMember.Size = New System.Drawing.Size(175, 81)
        Me.grpMember.TabIndex = 0
        Me.grpMember.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "End Date:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Start Date:"
        '
        'dtpMemberFromDate
        '
        Me.dtpMemberFromDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpMemberFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMemberFromDate.Location = New System.Drawing.Point(67, 23)
        Me.dtpMemberFromDate.Name = "dtpMemberFromDate"
        Me.dtpMemberFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpMemberFromDate.TabIndex = 2
        '
        'dtpMemberToDate
        '
        Me.dtpMemberToDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpMemberToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMemberToDate.Location = New System.Drawing.Point(67, 49)
        Me.dtpMemberToDate.Name = "dtpMemberToDate"
        Me.dtpMemberToDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpMemberToDate.TabIndex = 4
        '
        'chkSaleDate
        '
        Me.chkSaleDate.AutoSize = True
        Me.chkSaleDate.Location = New System.Drawing.Point(196, 8)
        Me.chkSaleDate.Name = "chkSaleDate"
        Me.chkSaleDate.Size = New System.Drawing.Size(73, 17)
        Me.chkSaleDate.TabIndex = 0
        Me.chkSaleDate.Text = "Sale Date"
        Me.chkSaleDate.UseVisualStyleBackColor = True
        '
        'grpSales
        '
        Me.grpSales.Controls.Add(Me.Label7)
        Me.grpSales.Controls.Add(Me.Label6)
        Me.grpSales.Controls.Add(Me.txtSale2)
        Me.grpSales.Controls.Add(Me.txtSale1)
        Me.grpSales.Controls.Add(Me.Label4)
        Me.grpSales.Controls.Add(Me.Label5)
        Me.grpSales.Controls.Add(Me.dtpSaleDateFrom)
        Me.grpSales.Controls.Add(Me.dtpSaleDateTo)
        Me.grpSales.Location = New System.Drawing.Point(187, 8)
        Me.grpSales.Name = "grpSales"
        Me.grpSales.Size = New System.Drawing.Size(295, 81)
        Me.grpSales.TabIndex = 1
        Me.grpSales.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(179, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(179, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "-"
        '
        'txtSale2
        '
        Me.txtSale2.Location = New System.Drawing.Point(190, 49)
        Me.txtSale2.Name = "txtSale2"
        Me.txtSale2.Size = New System.Drawing.Size(96, 20)
        Me.txtSale2.TabIndex = 8
        '
        'txtSale1
        '
        Me.txtSale1.Location = New System.Drawing.Point(80, 49)
        Me.txtSale1.Name = "txtSale1"
        Me.txtSale1.Size = New System.Drawing.Size(96, 20)
        Me.txtSale1.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Sale Range:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Date Range:"
        '
        'dtpSaleDateFrom
        '
        Me.dtpSaleDateFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpSaleDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSaleDateFrom.Location = New System.Drawing.Point(80, 23)
        Me.dtpSaleDateFrom.Name = "dtpSaleDateFrom"
        Me.dtpSaleDateFrom.Size = New System.Drawing.Size(96, 20)
        Me.dtpSaleDateFrom.TabIndex = 2
        '
        'dtpSaleDateTo
        '
        Me.dtpSaleDateTo.CustomFormat = "dd/MMM/yyyy"
        Me.dtpSaleDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSaleDateTo.Location = New System.Drawing.Point(190, 23)
        Me.dtpSaleDateTo.Name = "dtpSaleDateTo"
        Me.dtpSaleDateTo.Size = New System.Drawing.Size(96, 20)
        Me.dtpSaleDateTo.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstArea)
        Me.GroupBox1.Controls.Add(Me.lstCity)
        Me.GroupBox1.Controls.Add(Me.lstGroups)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(767, 372)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.GroupBox2)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Size = New System.Drawing.Size(1020, 503)
        Me.TabPgResult.TabIndex = 1
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 497)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdAllRecords.DesignTimeLayout = GridEXLayout1
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 53)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 438)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GridEX1
        '
        Me.GridEX1.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX1.EmptyRows = True
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX1.Location = New System.Drawing.Point(232, 146)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Size = New System.Drawing.Size(547, 236)
        Me.GridEX1.TabIndex = 6
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlReportTemplate1
        '
        Me.UiCtrlReportTemplate1.AdvanceComments = ""
        Me.UiCtrlReportTemplate1.AdvanceQuery = ""
        Me.UiCtrlReportTemplate1.CategoryIDs = ""
        Me.UiCtrlReportTemplate1.Control = Nothing
        Me.UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpMemberToDate
        Me.UiCtrlReportTemplate1.Form = Me
        Me.UiCtrlReportTemplate1.FromDate = Nothing
        Me.UiCtrlReportTemplate1.GroupIDs = ""
        Me.UiCtrlReportTemplate1.HashTable = Nothing
        Me.UiCtrlReportTemplate1.IsBasicReport = False
        Me.UiCtrlReportTemplate1.LineItemIDs = ""
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(786, 30)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Nothing
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(233, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpMemberFromDate
        Me.UiCtrlReportTemplate1.TabIndex = 0
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = Utility.Utility.EnumProjectForms.CBOFloat
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = True
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(6, 8)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = False
        Me.lstShopInfo.ShowNoCheck = True
        Me.lstShopInfo.ShowResetAllButton = False
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(225, 436)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'lstPercent
        '
        Me.lstPercent.AddWhichConfiguration = Utility.Utility.EnumProjectForms.CBOFloat
        Me.lstPercent.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstPercent.BackColor = System.Drawing.Color.Transparent
        Me.lstPercent.disableWhenChecked = False
        Me.lstPercent.HeadingLabelName = Nothing
        Me.lstPercent.HeadingText = Nothing
        Me.lstPercent.Location = New System.Drawing.Point(7, 11)
        Me.lstPercent.Name = "lstPercent"
        Me.lstPercent.ShopOwnerID = Nothing
        Me.lstPercent.ShowAddNewButton = False
        Me.lstPercent.ShowInverse = True
        Me.lstPercent.ShowMagnifierButton = False
        Me.lstPercent.ShowNoCheck = True
        Me.lstPercent.ShowResetAllButton = False
        Me.lstPercent.ShowSelectall = True
        Me.lstPercent.Size = New System.Drawing.Size(114, 103)
        Me.lstPercent.TabIndex = 0
        Me.lstPercent.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstArea
        '
        Me.lstArea.AddWhichConfiguration = Utility.Utility.EnumProjectForms.CBOFloat
        Me.lstArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstArea.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstArea.BackColor = System.Drawing.Color.Transparent
        Me.lstArea.disableWhenChecked = True
        Me.lstArea.HeadingLabelName = Nothing
        Me.lstArea.HeadingText = "Area"
        Me.lstArea.Location = New System.Drawing.Point(511, 13)
        Me.lstArea.Name = "lstArea"
        Me.lstArea.ShopOwnerID = Nothing
        Me.lstArea.ShowAddNewButton = False
        Me.lstArea.ShowInverse = True
        Me.lstArea.ShowMagnifierButton = False
        Me.lstArea.ShowNoCheck = False
        Me.lstArea.ShowResetAllButton = False
        Me.lstArea.ShowSelectall = True
        Me.lstArea.Size = New System.Drawing.Size(248, 353)
        Me.lstArea.TabIndex = 2
        Me.lstArea.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCity
        '
        Me.lstCity.AddWhichConfiguration = Utility.Utility.EnumProjectForms.CBOFloat
        Me.lstCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCity.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCity.BackColor = System.Drawing.Color.Transparent
        Me.lstCity.disableWhenChecked = True
        Me.lstCity.HeadingLabelName = Nothing
        Me.lstCity.HeadingText = "City"
        Me.lstCity.Location = New System.Drawing.Point(257, 13)
        Me.lstCity.Name = "lstCity"
        Me.lstCity.ShopOwnerID = Nothing
        Me.lstCity.ShowAddNewButton = False
        Me.lstCity.ShowInverse = True
        Me.lstCity.ShowMagnifierButton = False
        Me.lstCity.ShowNoCheck = True
        Me.lstCity.ShowResetAllButton = False
        Me.lstCity.ShowSelectall = True
        Me.lstCity.Size = New System.Drawing.Size(248, 353)
        Me.lstCity.TabIndex = 1
        Me.lstCity.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstGroups
        '
        Me.lstGroups.AddWhichConfiguration = Utility.Utility.EnumProjectForms.CBOFloat
        Me.lstGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstGroups.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstGroups.BackColor = System.Drawing.Color.Transparent
        Me.lstGroups.disableWhenChecked = True
        Me.lstGroups.HeadingLabelName = Nothing
        Me.lstGroups.HeadingText = "Group"
        Me.lstGroups.Location = New System.Drawing.Point(5, 13)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.ShopOwnerID = Nothing
        Me.lstGroups.ShowAddNewButton = False
        Me.lstGroups.ShowInverse = True
        Me.lstGroups.ShowMagnifierButton = False
        Me.lstGroups.ShowNoCheck = True
        Me.lstGroups.ShowResetAllButton = False
        Me.lstGroups.ShowSelectall = True
        Me.lstGroups.Size = New System.Drawing.Size(248, 353)
        Me.lstGroups.TabIndex = 0
        Me.lstGroups.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(999, 28)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
        '
        'frmMemberReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1030, 746)
        Me.ControlBox = False
        Me.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCategoryWiseSalesReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMemberReport"
        Me.Text = "H-01 Customer Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabCategoryWiseSalesReport.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        Me.grpPercentage.ResumeLayout(False)
        Me.grpMemberCode.ResumeLayout(False)
        Me.grpMemberCode.PerformLayout()
        Me.grpMember.ResumeLayout(False)
        Me.grpMember.PerformLayout()
        Me.grpSales.ResumeLayout(False)
        Me.grpSales.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPgResult.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    Friend WithEvents TabCategoryWiseSalesReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstArea As Zenbevel.uiListControl
    Friend WithEvents lstCity As Zenbevel.uiListControl
    Friend WithEvents lstGroups As Zenbevel.uiListControl
    Friend WithEvents dtpMemberToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpMemberFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpMember As System.Windows.Forms.GroupBox
    Friend WithEvents grpSales As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkSaleDate As System.Windows.Forms.CheckBox
    Friend WithEvents dtpSaleDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSaleDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkMember As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSale2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSale1 As System.Windows.Forms.TextBox
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents chkApplied As System.Windows.Forms.CheckBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents grpMemberCode As System.Windows.Forms.GroupBox
    Friend WithEvents txtMemberCode As System.Windows.Forms.TextBox
    Friend WithEvents chkMemberCode As System.Windows.Forms.CheckBox
    Friend WithEvents grpPercentage As System.Windows.Forms.GroupBox
    Friend WithEvents lstPercent As Zenbevel.uiListControl
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlReportTemplate1 As Zenbevel.uiCtrlReportTemplate
End Class
