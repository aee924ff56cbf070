<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDaySummaryReport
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
        Me.TabDaySummaryReport = New System.Windows.Forms.TabControl()
        Me.TabPgDaySummaryReport = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnHighlightProduct = New System.Windows.Forms.Button()
        Me.btnResetPhysicalQty = New System.Windows.Forms.Button()
        Me.chkShowDetail = New System.Windows.Forms.CheckBox()
        Me.grpBoxReportDetail = New System.Windows.Forms.GroupBox()
        Me.optBoth = New System.Windows.Forms.RadioButton()
        Me.optOnlyAmt = New System.Windows.Forms.RadioButton()
        Me.optOnlyQty = New System.Windows.Forms.RadioButton()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.btnGenerateReport = New System.Windows.Forms.Button()
        Me.grpBoxDateRange = New System.Windows.Forms.GroupBox()
        Me.dtToDate = New System.Windows.Forms.DateTimePicker()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDateRange = New System.Windows.Forms.Label()
        Me.grpBoxShopInfo = New System.Windows.Forms.GroupBox()
        Me.lstBoxShops = New System.Windows.Forms.ListBox()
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
        Me.TabDaySummaryReport.SuspendLayout()
        Me.TabPgDaySummaryReport.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBoxReportDetail.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        Me.grpBoxDateRange.SuspendLayout()
        Me.grpBoxShopInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabDaySummaryReport
        '
        Me.TabDaySummaryReport.Controls.Add(Me.TabPgDaySummaryReport)
        Me.TabDaySummaryReport.Location = New System.Drawing.Point(0, 0)
        Me.TabDaySummaryReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabDaySummaryReport.Name = "TabDaySummaryReport"
        Me.TabDaySummaryReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabDaySummaryReport.SelectedIndex = 0
        Me.TabDaySummaryReport.Size = New System.Drawing.Size(1028, 561)
        Me.TabDaySummaryReport.TabIndex = 2
        '
        'TabPgDaySummaryReport
        '
        Me.TabPgDaySummaryReport.Controls.Add(Me.GroupBox2)
        Me.TabPgDaySummaryReport.Controls.Add(Me.GroupBox1)
        Me.TabPgDaySummaryReport.Location = New System.Drawing.Point(4, 22)
        Me.TabPgDaySummaryReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgDaySummaryReport.Name = "TabPgDaySummaryReport"
        Me.TabPgDaySummaryReport.Size = New System.Drawing.Size(1020, 535)
        Me.TabPgDaySummaryReport.TabIndex = 0
        Me.TabPgDaySummaryReport.Text = "E-22 Day Summary Report"
        Me.TabPgDaySummaryReport.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnHighlightProduct)
        Me.GroupBox2.Controls.Add(Me.btnResetPhysicalQty)
        Me.GroupBox2.Controls.Add(Me.chkShowDetail)
        Me.GroupBox2.Controls.Add(Me.grpBoxReportDetail)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 243)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 288)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'btnHighlightProduct
        '
        Me.btnHighlightProduct.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.btnHighlightProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnHighlightProduct.Location = New System.Drawing.Point(392, 43)
        Me.btnHighlightProduct.Name = "btnHighlightProduct"
        Me.btnHighlightProduct.Size = New System.Drawing.Size(105, 23)
        Me.btnHighlightProduct.TabIndex = 32
        Me.btnHighlightProduct.Text = "Highlight Product"
        Me.btnHighlightProduct.UseVisualStyleBackColor = False
        '
        'btnResetPhysicalQty
        '
        Me.btnResetPhysicalQty.BackColor = System.Drawing.Color.Red
        Me.btnResetPhysicalQty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnResetPhysicalQty.Location = New System.Drawing.Point(242, 43)
        Me.btnResetPhysicalQty.Name = "btnResetPhysicalQty"
        Me.btnResetPhysicalQty.Size = New System.Drawing.Size(138, 23)
        Me.btnResetPhysicalQty.TabIndex = 31
        Me.btnResetPhysicalQty.Text = "Reset Physical Quantity"
        Me.btnResetPhysicalQty.UseVisualStyleBackColor = False
        '
        'chkShowDetail
        '
        Me.chkShowDetail.AutoSize = True
        Me.chkShowDetail.Location = New System.Drawing.Point(543, 46)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(93, 17)
        Me.chkShowDetail.TabIndex = 30
        Me.chkShowDetail.Text = "Product Detail"
        Me.chkShowDetail.UseVisualStyleBackColor = True
        '
        'grpBoxReportDetail
        '
        Me.grpBoxReportDetail.Controls.Add(Me.optBoth)
        Me.grpBoxReportDetail.Controls.Add(Me.optOnlyAmt)
        Me.grpBoxReportDetail.Controls.Add(Me.optOnlyQty)
        Me.grpBoxReportDetail.Location = New System.Drawing.Point(7, 35)
        Me.grpBoxReportDetail.Name = "grpBoxReportDetail"
        Me.grpBoxReportDetail.Size = New System.Drawing.Size(223, 34)
        Me.grpBoxReportDetail.TabIndex = 6
        Me.grpBoxReportDetail.TabStop = False
        Me.grpBoxReportDetail.Text = "Report Detail"
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Location = New System.Drawing.Point(170, 12)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(47, 17)
        Me.optBoth.TabIndex = 3
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Both"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'optOnlyAmt
        '
        Me.optOnlyAmt.AutoSize = True
        Me.optOnlyAmt.Location = New System.Drawing.Point(85, 12)
        Me.optOnlyAmt.Name = "optOnlyAmt"
        Me.optOnlyAmt.Size = New System.Drawing.Size(85, 17)
        Me.optOnlyAmt.TabIndex = 2
        Me.optOnlyAmt.TabStop = True
        Me.optOnlyAmt.Text = "Only Amount"
        Me.optOnlyAmt.UseVisualStyleBackColor = True
        '
        'optOnlyQty
        '
        Me.optOnlyQty.AutoSize = True
        Me.optOnlyQty.Location = New System.Drawing.Point(15, 12)
        Me.optOnlyQty.Name = "optOnlyQty"
        Me.optOnlyQty.Size = New System.Drawing.Size(65, 17)
        Me.optOnlyQty.TabIndex = 1
        Me.optOnlyQty.TabStop = True
        Me.optOnlyQty.Text = "Only Qty"
        Me.optOnlyQty.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 75)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 209)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlToControl
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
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
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 234)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnGenerateReport)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxDateRange)
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxShopInfo)
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 11)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(984, 217)
        Me.grpBoxSearchCriteria.TabIndex = 3
        Me.grpBoxSearchCriteria.TabStop = False
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateReport.Location = New System.Drawing.Point(339, 170)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(136, 23)
        Me.btnGenerateReport.TabIndex = 8
        Me.btnGenerateReport.Text = "Generate Report >>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpBoxDateRange
        '
        Me.grpBoxDateRange.Controls.Add(Me.dtToDate)
        Me.grpBoxDateRange.Controls.Add(Me.lblSeparator)
        Me.grpBoxDateRange.Controls.Add(Me.dtFromDate)
        Me.grpBoxDateRange.Controls.Add(Me.lblDateRange)
        Me.grpBoxDateRange.Location = New System.Drawing.Point(201, 13)
        Me.grpBoxDateRange.Name = "grpBoxDateRange"
        Me.grpBoxDateRange.Size = New System.Drawing.Size(275, 53)
        Me.grpBoxDateRange.TabIndex = 7
        Me.grpBoxDateRange.TabStop = False
        Me.grpBoxDateRange.Text = "Date Range"
        '
        'dtToDate
        '
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(169, 21)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtToDate.TabIndex = 3
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(147, 25)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(16, 13)
        Me.lblSeparator.TabIndex = 2
        Me.lblSeparator.Text = "---"
        '
        'dtFromDate
        '
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(45, 21)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(95, 20)
        Me.dtFromDate.TabIndex = 1
        '
        'lblDateRange
        '
        Me.lblDateRange.AutoSize = True
        Me.lblDateRange.Location = New System.Drawing.Point(9, 25)
        Me.lblDateRange.Name = "lblDateRange"
        Me.lblDateRange.Size = New System.Drawing.Size(30, 13)
        Me.lblDateRange.TabIndex = 0
        Me.lblDateRange.Text = "Date"
        '
        'grpBoxShopInfo
        '
        Me.grpBoxShopInfo.Controls.Add(Me.lstBoxShops)
        Me.grpBoxShopInfo.Location = New System.Drawing.Point(9, 13)
        Me.grpBoxShopInfo.Name = "grpBoxShopInfo"
        Me.grpBoxShopInfo.Size = New System.Drawing.Size(186, 196)
        Me.grpBoxShopInfo.TabIndex = 6
        Me.grpBoxShopInfo.TabStop = False
        Me.grpBoxShopInfo.Text = "Shop Info"
        '
        'lstBoxShops
        '
        Me.lstBoxShops.FormattingEnabled = True
        Me.lstBoxShops.Location = New System.Drawing.Point(15, 23)
        Me.lstBoxShops.Name = "lstBoxShops"
        Me.lstBoxShops.Size = New System.Drawing.Size(155, 160)
        Me.lstBoxShops.TabIndex = 0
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
        Me.Panel1.TabIndex = 6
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
        'frmDaySummaryReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabDaySummaryReport)
        Me.Name = "frmDaySummaryReport"
        Me.Text = "Day Summary Report"
        Me.TabDaySummaryReport.ResumeLayout(False)
        Me.TabPgDaySummaryReport.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpBoxReportDetail.ResumeLayout(False)
        Me.grpBoxReportDetail.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        Me.grpBoxDateRange.ResumeLayout(False)
        Me.grpBoxDateRange.PerformLayout()
        Me.grpBoxShopInfo.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabDaySummaryReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgDaySummaryReport As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowDetail As System.Windows.Forms.CheckBox
    Friend WithEvents grpBoxReportDetail As System.Windows.Forms.GroupBox
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optOnlyAmt As System.Windows.Forms.RadioButton
    Friend WithEvents optOnlyQty As System.Windows.Forms.RadioButton
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents btnResetPhysicalQty As System.Windows.Forms.Button
    Friend WithEvents btnHighlightProduct As System.Windows.Forms.Button
    Friend WithEvents grpBoxShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDateRange As System.Windows.Forms.Label
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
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
    Friend WithEvents lstBoxShops As System.Windows.Forms.ListBox

End Class
