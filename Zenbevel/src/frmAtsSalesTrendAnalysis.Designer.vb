<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAtsSalesTrendAnalysis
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.TabSalesTrendAnalysis = New System.Windows.Forms.TabControl
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.grpboxViewTaxOptions = New System.Windows.Forms.GroupBox
        Me.optReturnsOnly = New System.Windows.Forms.RadioButton
        Me.optSalesOnly = New System.Windows.Forms.RadioButton
        Me.optSalesAndReturn = New System.Windows.Forms.RadioButton
        Me.grpShopInfo = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.grpBoxYears = New System.Windows.Forms.GroupBox
        Me.chkYear3 = New System.Windows.Forms.CheckBox
        Me.chkYear2 = New System.Windows.Forms.CheckBox
        Me.chkYear1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnPrintGraphicalReport = New System.Windows.Forms.Button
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
        Me.lstShopInfo = New Zenbevel.uiListControl
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.TabSalesTrendAnalysis.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.grpboxViewTaxOptions.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpBoxYears.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(317, 24)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "C-61 Sales TrendAnalysis Report"
        '
        'TabSalesTrendAnalysis
        '
        Me.TabSalesTrendAnalysis.Controls.Add(Me.TabPgCriteria)
        Me.TabSalesTrendAnalysis.Controls.Add(Me.TabPgResult)
        Me.TabSalesTrendAnalysis.Location = New System.Drawing.Point(0, 24)
        Me.TabSalesTrendAnalysis.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSalesTrendAnalysis.Name = "TabSalesTrendAnalysis"
        Me.TabSalesTrendAnalysis.Padding = New System.Drawing.Point(0, 0)
        Me.TabSalesTrendAnalysis.SelectedIndex = 0
        Me.TabSalesTrendAnalysis.Size = New System.Drawing.Size(1028, 525)
        Me.TabSalesTrendAnalysis.TabIndex = 12
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Controls.Add(Me.grpboxViewTaxOptions)
        Me.TabPgCriteria.Controls.Add(Me.grpShopInfo)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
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
        Me.btnGenerateReport.Location = New System.Drawing.Point(776, 454)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(237, 39)
        Me.btnGenerateReport.TabIndex = 5
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpboxViewTaxOptions
        '
        Me.grpboxViewTaxOptions.BackColor = System.Drawing.SystemColors.Control
        Me.grpboxViewTaxOptions.Controls.Add(Me.optReturnsOnly)
        Me.grpboxViewTaxOptions.Controls.Add(Me.optSalesOnly)
        Me.grpboxViewTaxOptions.Controls.Add(Me.optSalesAndReturn)
        Me.grpboxViewTaxOptions.Location = New System.Drawing.Point(3, 454)
        Me.grpboxViewTaxOptions.Name = "grpboxViewTaxOptions"
        Me.grpboxViewTaxOptions.Size = New System.Drawing.Size(769, 38)
        Me.grpboxViewTaxOptions.TabIndex = 4
        Me.grpboxViewTaxOptions.TabStop = False
        Me.grpboxViewTaxOptions.Text = "View Option"
        '
        'optReturnsOnly
        '
        Me.optReturnsOnly.Location = New System.Drawing.Point(480, 12)
        Me.optReturnsOnly.Name = "optReturnsOnly"
        Me.optReturnsOnly.Size = New System.Drawing.Size(128, 24)
        Me.optReturnsOnly.TabIndex = 2
        Me.optReturnsOnly.Text = "Returns Only"
        Me.optReturnsOnly.UseVisualStyleBackColor = True
        '
        'optSalesOnly
        '
        Me.optSalesOnly.Location = New System.Drawing.Point(305, 12)
        Me.optSalesOnly.Name = "optSalesOnly"
        Me.optSalesOnly.Size = New System.Drawing.Size(128, 24)
        Me.optSalesOnly.TabIndex = 1
        Me.optSalesOnly.Text = "Sales Only"
        Me.optSalesOnly.UseVisualStyleBackColor = True
        '
        'optSalesAndReturn
        '
        Me.optSalesAndReturn.Checked = True
        Me.optSalesAndReturn.Location = New System.Drawing.Point(122, 15)
        Me.optSalesAndReturn.Name = "optSalesAndReturn"
        Me.optSalesAndReturn.Size = New System.Drawing.Size(136, 18)
        Me.optSalesAndReturn.TabIndex = 0
        Me.optSalesAndReturn.TabStop = True
        Me.optSalesAndReturn.Text = "Sales && Return"
        Me.optSalesAndReturn.UseVisualStyleBackColor = True
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.lstShopInfo)
        Me.grpShopInfo.Location = New System.Drawing.Point(776, 6)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Size = New System.Drawing.Size(237, 444)
        Me.grpShopInfo.TabIndex = 1
        Me.grpShopInfo.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.grpBoxYears)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(767, 99)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'grpBoxYears
        '
        Me.grpBoxYears.BackColor = System.Drawing.SystemColors.Control
        Me.grpBoxYears.Controls.Add(Me.chkYear3)
        Me.grpBoxYears.Controls.Add(Me.chkYear2)
        Me.grpBoxYears.Controls.Add(Me.chkYear1)
        Me.grpBoxYears.Location = New System.Drawing.Point(6, 25)
        Me.grpBoxYears.Name = "grpBoxYears"
        Me.grpBoxYears.Size = New System.Drawing.Size(308, 50)
        Me.grpBoxYears.TabIndex = 2
        Me.grpBoxYears.TabStop = False
        Me.grpBoxYears.Text = "Years"
        '
        'chkYear3
        '
        Me.chkYear3.AutoSize = True
        Me.chkYear3.Checked = True
        Me.chkYear3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkYear3.Location = New System.Drawing.Point(208, 21)
        Me.chkYear3.Name = "chkYear3"
        Me.chkYear3.Size = New System.Drawing.Size(50, 17)
        Me.chkYear3.TabIndex = 2
        Me.chkYear3.Text = "2009"
        Me.chkYear3.UseVisualStyleBackColor = True
        '
        'chkYear2
        '
        Me.chkYear2.AutoSize = True
        Me.chkYear2.Checked = True
        Me.chkYear2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkYear2.Location = New System.Drawing.Point(116, 21)
        Me.chkYear2.Name = "chkYear2"
        Me.chkYear2.Size = New System.Drawing.Size(50, 17)
        Me.chkYear2.TabIndex = 1
        Me.chkYear2.Text = "2009"
        Me.chkYear2.UseVisualStyleBackColor = True
        '
        'chkYear1
        '
        Me.chkYear1.AutoSize = True
        Me.chkYear1.Checked = True
        Me.chkYear1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkYear1.Location = New System.Drawing.Point(24, 21)
        Me.chkYear1.Name = "chkYear1"
        Me.chkYear1.Size = New System.Drawing.Size(50, 17)
        Me.chkYear1.TabIndex = 0
        Me.chkYear1.Text = "2009"
        Me.chkYear1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 109)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(767, 341)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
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
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 529)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 53)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 443)
        Me.grdAllRecords.TabIndex = 3
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnPrintGraphicalReport)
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
        Me.Panel1.Location = New System.Drawing.Point(0, 550)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 13
        '
        'btnPrintGraphicalReport
        '
        Me.btnPrintGraphicalReport.Location = New System.Drawing.Point(911, 0)
        Me.btnPrintGraphicalReport.Name = "btnPrintGraphicalReport"
        Me.btnPrintGraphicalReport.Size = New System.Drawing.Size(48, 48)
        Me.btnPrintGraphicalReport.TabIndex = 10
        Me.btnPrintGraphicalReport.Tag = "HideText"
        Me.btnPrintGraphicalReport.Text = " "
        Me.btnPrintGraphicalReport.UseVisualStyleBackColor = True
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
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(751, 22)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(270, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.TabIndex = 13
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = Utility.EnumProjectForms.NotDefined
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(6, 8)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = False
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = False
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(225, 430)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(8, 16)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(480, 28)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
        '
        'frmAtsSalesTrendAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSalesTrendAnalysis)
        Me.Controls.Add(Me.lblTitle)
        Me.KeyPreview = True
        Me.Name = "frmAtsSalesTrendAnalysis"
        Me.Text = "C-61 Sales Trend Analysis"
        Me.TabSalesTrendAnalysis.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.grpboxViewTaxOptions.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.grpBoxYears.ResumeLayout(False)
        Me.grpBoxYears.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPgResult.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents TabSalesTrendAnalysis As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents grpboxViewTaxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents optSalesOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optSalesAndReturn As System.Windows.Forms.RadioButton
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents optReturnsOnly As System.Windows.Forms.RadioButton
    Friend WithEvents grpBoxYears As System.Windows.Forms.GroupBox
    Friend WithEvents chkYear3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkYear2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkYear1 As System.Windows.Forms.CheckBox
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
    Friend WithEvents btnPrintGraphicalReport As System.Windows.Forms.Button
    Friend WithEvents UiCtrlReportTemplate1 As Zenbevel.uiCtrlReportTemplate
End Class
