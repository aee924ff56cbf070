<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhysicalAduitReport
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
        Me.TabShopSalesReport = New System.Windows.Forms.TabControl
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.grpShopInfo = New System.Windows.Forms.GroupBox
        Me.chkProductGroup = New System.Windows.Forms.CheckBox
        Me.lstShopInfo = New Zenbevel.uiListControl
        Me.grpDateRang = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.chkProductDetail = New System.Windows.Forms.CheckBox
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.Label3 = New System.Windows.Forms.Label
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
        Me.UiCtrlReportTemplate1 = New Zenbevel.uiCtrlReportTemplate
        Me.TabShopSalesReport.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.grpDateRang.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabShopSalesReport
        '
        Me.TabShopSalesReport.Controls.Add(Me.TabPgCriteria)
        Me.TabShopSalesReport.Controls.Add(Me.TabPgResult)
        Me.TabShopSalesReport.Location = New System.Drawing.Point(0, 33)
        Me.TabShopSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabShopSalesReport.Name = "TabShopSalesReport"
        Me.TabShopSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabShopSalesReport.SelectedIndex = 0
        Me.TabShopSalesReport.Size = New System.Drawing.Size(1028, 525)
        Me.TabShopSalesReport.TabIndex = 1
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Controls.Add(Me.grpShopInfo)
        Me.TabPgCriteria.Controls.Add(Me.grpDateRang)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 499)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(778, 456)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(235, 39)
        Me.btnGenerateReport.TabIndex = 5
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.chkProductGroup)
        Me.grpShopInfo.Controls.Add(Me.lstShopInfo)
        Me.grpShopInfo.Location = New System.Drawing.Point(776, 6)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Size = New System.Drawing.Size(237, 448)
        Me.grpShopInfo.TabIndex = 1
        Me.grpShopInfo.TabStop = False
        '
        'chkProductGroup
        '
        Me.chkProductGroup.AutoSize = True
        Me.chkProductGroup.Location = New System.Drawing.Point(6, 425)
        Me.chkProductGroup.Name = "chkProductGroup"
        Me.chkProductGroup.Size = New System.Drawing.Size(111, 17)
        Me.chkProductGroup.TabIndex = 13
        Me.chkProductGroup.Text = "Attribute Grouping"
        Me.chkProductGroup.UseVisualStyleBackColor = True
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = Utility.Utility.EnumProjectForms.NotDefined
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(6, 9)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = True
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = True
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(225, 400)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'grpDateRang
        '
        Me.grpDateRang.BackColor = System.Drawing.SystemColors.Control
        Me.grpDateRang.Controls.Add(Me.GroupBox3)
        Me.grpDateRang.Controls.Add(Me.GroupBox4)
        Me.grpDateRang.Location = New System.Drawing.Point(5, 6)
        Me.grpDateRang.Name = "grpDateRang"
        Me.grpDateRang.Size = New System.Drawing.Size(767, 105)
        Me.grpDateRang.TabIndex = 0
        Me.grpDateRang.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboStatus)
        Me.GroupBox3.Location = New System.Drawing.Point(263, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(145, 43)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Status"
        '
        'cboStatus
        '
        Me.cboStatus.DisplayMember = "Open"
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Items.AddRange(New Object() {"Open", "Close", "Both"})
        Me.cboStatus.Location = New System.Drawing.Point(58, 16)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(79, 21)
        Me.cboStatus.TabIndex = 0
        Me.cboStatus.Text = "Open"
        Me.cboStatus.ValueMember = "Open"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.dtpToDate)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.dtpFromDate)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(248, 43)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Date Range"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(124, 17)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(118, 20)
        Me.dtpToDate.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "_"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(6, 17)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpFromDate.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 117)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(767, 368)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(6, 19)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(752, 334)
        Me.ctrlProductSelection.TabIndex = 0
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.GroupBox2)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Size = New System.Drawing.Size(1020, 499)
        Me.TabPgResult.TabIndex = 1
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.chkProductDetail)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 493)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.DefaultBackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.System
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.[False]
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 53)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 437)
        Me.grdAllRecords.TabIndex = 3
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(877, 28)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(119, 18)
        Me.chkProductDetail.TabIndex = 2
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(865, 28)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label3.Location = New System.Drawing.Point(0, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(257, 24)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "B-06 Physical Aduit Report"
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
        Me.Panel1.Location = New System.Drawing.Point(0, 558)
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
        'UiCtrlReportTemplate1
        '
        Me.UiCtrlReportTemplate1.AdvanceComments = ""
        Me.UiCtrlReportTemplate1.AdvanceQuery = ""
        Me.UiCtrlReportTemplate1.CategoryIDs = ""
        Me.UiCtrlReportTemplate1.Control = Nothing
        Me.UiCtrlReportTemplate1.EndDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.Form = Me
        Me.UiCtrlReportTemplate1.FromDate = Nothing
        Me.UiCtrlReportTemplate1.GroupIDs = ""
        Me.UiCtrlReportTemplate1.HashTable = Nothing
        Me.UiCtrlReportTemplate1.IsBasicReport = False
        Me.UiCtrlReportTemplate1.LineItemIDs = ""
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(782, 32)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Nothing
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(235, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.TabIndex = 12
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'frmPhysicalAduitReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TabShopSalesReport)
        Me.Name = "frmPhysicalAduitReport"
        Me.Text = "B-06 Physical Aduit Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabShopSalesReport.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.grpShopInfo.PerformLayout()
        Me.grpDateRang.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPgResult.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabShopSalesReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents chkProductGroup As System.Windows.Forms.CheckBox
    Friend WithEvents lstShopInfo As uiListControl
    Friend WithEvents grpDateRang As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As uiCtrlReportCriteria
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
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
    Friend WithEvents UiCtrlReportTemplate1 As uiCtrlReportTemplate
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
End Class
