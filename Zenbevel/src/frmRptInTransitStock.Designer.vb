<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRptInTransitStock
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRptInTransitStock))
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
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.OptWithShopSummary = New System.Windows.Forms.RadioButton
        Me.optWithShopDetail = New System.Windows.Forms.RadioButton
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.grpShopInfo = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpDateRange = New System.Windows.Forms.GroupBox
        Me.dtpUptoDate = New System.Windows.Forms.DateTimePicker
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.Label2 = New System.Windows.Forms.Label
        Me.UiCtrlReportTemplate1 = New uiCtrlReportTemplate
        Me.ctrlProductSelection = New uiCtrlReportCriteria
        Me.lstShopInfo = New uiListControl
        Me.UiCtrlGridBar1 = New uiCtrlGridBar
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.TabCategoryWiseSalesReport.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpDateRange.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.TabCategoryWiseSalesReport.Location = New System.Drawing.Point(0, 40)
        Me.TabCategoryWiseSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCategoryWiseSalesReport.Name = "TabCategoryWiseSalesReport"
        Me.TabCategoryWiseSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.SelectedIndex = 0
        Me.TabCategoryWiseSalesReport.Size = New System.Drawing.Size(1028, 518)
        Me.TabCategoryWiseSalesReport.TabIndex = 10
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Controls.Add(Me.grpShopInfo)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 492)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.OptWithShopSummary)
        Me.GroupBox3.Controls.Add(Me.optWithShopDetail)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 432)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(765, 57)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'OptWithShopSummary
        '
        Me.OptWithShopSummary.Checked = True
        Me.OptWithShopSummary.Location = New System.Drawing.Point(6, 19)
        Me.OptWithShopSummary.Name = "OptWithShopSummary"
        Me.OptWithShopSummary.Size = New System.Drawing.Size(159, 24)
        Me.OptWithShopSummary.TabIndex = 0
        Me.OptWithShopSummary.TabStop = True
        Me.OptWithShopSummary.Text = "With Shop Summary"
        Me.OptWithShopSummary.UseVisualStyleBackColor = True
        '
        'optWithShopDetail
        '
        Me.optWithShopDetail.Location = New System.Drawing.Point(171, 19)
        Me.optWithShopDetail.Name = "optWithShopDetail"
        Me.optWithShopDetail.Size = New System.Drawing.Size(294, 24)
        Me.optWithShopDetail.TabIndex = 2
        Me.optWithShopDetail.Text = "With Shop Detail"
        Me.optWithShopDetail.UseVisualStyleBackColor = True
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(776, 442)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(237, 39)
        Me.btnGenerateReport.TabIndex = 5
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.lstShopInfo)
        Me.grpShopInfo.Location = New System.Drawing.Point(776, 3)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Size = New System.Drawing.Size(237, 429)
        Me.grpShopInfo.TabIndex = 1
        Me.grpShopInfo.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpDateRange)
        Me.GroupBox1.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(767, 429)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'grpDateRange
        '
        Me.grpDateRange.Controls.Add(Me.chkDate)
        Me.grpDateRange.Controls.Add(Me.dtpUptoDate)
        Me.grpDateRange.Location = New System.Drawing.Point(479, 9)
        Me.grpDateRange.Name = "grpDateRange"
        Me.grpDateRange.Size = New System.Drawing.Size(166, 41)
        Me.grpDateRange.TabIndex = 1
        Me.grpDateRange.TabStop = False
        Me.grpDateRange.Text = "Report Date"
        '
        'dtpUptoDate
        '
        Me.dtpUptoDate.Enabled = False
        Me.dtpUptoDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpUptoDate.Location = New System.Drawing.Point(36, 15)
        Me.dtpUptoDate.Name = "dtpUptoDate"
        Me.dtpUptoDate.Size = New System.Drawing.Size(122, 20)
        Me.dtpUptoDate.TabIndex = 0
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 486)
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
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 53)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 427)
        Me.grdAllRecords.TabIndex = 3
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(5, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 24)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "D-01 In Transit Stock"
        '
        'UiCtrlReportTemplate1
        '
        Me.UiCtrlReportTemplate1.AdvanceComments = ""
        Me.UiCtrlReportTemplate1.AdvanceQuery = ""
        Me.UiCtrlReportTemplate1.CategoryIDs = ""
        Me.UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
        Me.UiCtrlReportTemplate1.EndDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.Form = Me
        Me.UiCtrlReportTemplate1.FromDate = Nothing
        Me.UiCtrlReportTemplate1.GroupIDs = ""
        Me.UiCtrlReportTemplate1.HashTable = Nothing
        Me.UiCtrlReportTemplate1.IsBasicReport = False
        Me.UiCtrlReportTemplate1.LineItemIDs = ""
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(780, 41)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(241, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.TabIndex = 1
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(6, 19)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(768, 404)
        Me.ctrlProductSelection.TabIndex = 0
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(2, 19)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = False
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = False
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(225, 387)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(15, 18)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(15, 14)
        Me.chkDate.TabIndex = 1
        Me.chkDate.UseVisualStyleBackColor = True
        '
        'frmRptInTransitStock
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
        Me.Name = "frmRptInTransitStock"
        Me.Text = "D-01 In Transit Stock"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabCategoryWiseSalesReport.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDateRange.ResumeLayout(False)
        Me.grpDateRange.PerformLayout()
        Me.TabPgResult.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As uiListControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As uiCtrlReportCriteria
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents OptWithShopSummary As System.Windows.Forms.RadioButton
    Friend WithEvents optWithShopDetail As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UiCtrlReportTemplate1 As uiCtrlReportTemplate
    Friend WithEvents dtpUptoDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox
End Class
