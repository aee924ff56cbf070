<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerSaleSummary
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
        Me.lblrptTitle = New System.Windows.Forms.Label
        Me.TabMemeberSalesandReceivable = New System.Windows.Forms.TabControl
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.grpLedger = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkCustNoRange = New System.Windows.Forms.CheckBox
        Me.UiCustomerTo = New Zenbevel.uiCtrlCustomerCode
        Me.UiCustomerFrom = New Zenbevel.uiCtrlCustomerCode
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.grpDateRange = New System.Windows.Forms.GroupBox
        Me.lblDateTo = New System.Windows.Forms.Label
        Me.lblDateFrom = New System.Windows.Forms.Label
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.Panel1.SuspendLayout()
        Me.TabMemeberSalesandReceivable.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.grpLedger.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpDateRange.SuspendLayout()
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
        Me.Panel1.Location = New System.Drawing.Point(-1, 557)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 18
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(969, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(8, 0)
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
        Me.btnPrevious.Location = New System.Drawing.Point(62, 0)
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
        Me.btnNext.Location = New System.Drawing.Point(116, 0)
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
        Me.btnLast.Location = New System.Drawing.Point(170, 0)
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
        'lblrptTitle
        '
        Me.lblrptTitle.AutoSize = True
        Me.lblrptTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblrptTitle.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblrptTitle.Location = New System.Drawing.Point(1, 5)
        Me.lblrptTitle.Name = "lblrptTitle"
        Me.lblrptTitle.Size = New System.Drawing.Size(357, 24)
        Me.lblrptTitle.TabIndex = 16
        Me.lblrptTitle.Text = "H-05 Customer Sale Summary Report"
        '
        'TabMemeberSalesandReceivable
        '
        Me.TabMemeberSalesandReceivable.Controls.Add(Me.TabPgCriteria)
        Me.TabMemeberSalesandReceivable.Location = New System.Drawing.Point(2, 33)
        Me.TabMemeberSalesandReceivable.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMemeberSalesandReceivable.Name = "TabMemeberSalesandReceivable"
        Me.TabMemeberSalesandReceivable.Padding = New System.Drawing.Point(0, 0)
        Me.TabMemeberSalesandReceivable.SelectedIndex = 0
        Me.TabMemeberSalesandReceivable.Size = New System.Drawing.Size(1024, 525)
        Me.TabMemeberSalesandReceivable.TabIndex = 17
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.grpLedger)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1016, 499)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'grpLedger
        '
        Me.grpLedger.BackColor = System.Drawing.SystemColors.Control
        Me.grpLedger.Controls.Add(Me.GroupBox1)
        Me.grpLedger.Controls.Add(Me.btnGenerateReport)
        Me.grpLedger.Controls.Add(Me.grpDateRange)
        Me.grpLedger.Location = New System.Drawing.Point(5, 5)
        Me.grpLedger.Name = "grpLedger"
        Me.grpLedger.Size = New System.Drawing.Size(1008, 488)
        Me.grpLedger.TabIndex = 0
        Me.grpLedger.TabStop = False
        Me.grpLedger.Text = "Filter Criteria"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.chkCustNoRange)
        Me.GroupBox1.Controls.Add(Me.UiCustomerTo)
        Me.GroupBox1.Controls.Add(Me.UiCustomerFrom)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 70)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "      Customer Numbers Range"
        '
        'chkCustNoRange
        '
        Me.chkCustNoRange.AutoSize = True
        Me.chkCustNoRange.Location = New System.Drawing.Point(12, 0)
        Me.chkCustNoRange.Name = "chkCustNoRange"
        Me.chkCustNoRange.Size = New System.Drawing.Size(15, 14)
        Me.chkCustNoRange.TabIndex = 7
        Me.chkCustNoRange.UseVisualStyleBackColor = True
        '
        'UiCustomerTo
        '
        Me.UiCustomerTo.CustomerCreditLimit = CType(0, Long)
        Me.UiCustomerTo.CustomerID = 0
        Me.UiCustomerTo.CustomerName = Nothing
        Me.UiCustomerTo.CustomerTypeID = 0
        Me.UiCustomerTo.DiscountPercentage = 0
        Me.UiCustomerTo.EnableSecurity = False
        Me.UiCustomerTo.FilterByShopID = 0
        Me.UiCustomerTo.HaveEndDate = False
        Me.UiCustomerTo.HelpKeyPressed = False
        Me.UiCustomerTo.isCreditAllow = False
        Me.UiCustomerTo.IsShopUser = False
        Me.UiCustomerTo.Location = New System.Drawing.Point(90, 46)
        Me.UiCustomerTo.MobilePhone = Nothing
        Me.UiCustomerTo.Name = "UiCustomerTo"
        Me.UiCustomerTo.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCustomerTo.SelectedCustomerShopID = 0
        Me.UiCustomerTo.ShowAddCustomer = False
        Me.UiCustomerTo.ShowOnlyCreditCustomers = False
        Me.UiCustomerTo.Size = New System.Drawing.Size(151, 20)
        Me.UiCustomerTo.TabIndex = 6
        Me.UiCustomerTo.Tag = "IsRequired"
        '
        'UiCustomerFrom
        '
        Me.UiCustomerFrom.CustomerCreditLimit = CType(0, Long)
        Me.UiCustomerFrom.CustomerID = 0
        Me.UiCustomerFrom.CustomerName = Nothing
        Me.UiCustomerFrom.CustomerTypeID = 0
        Me.UiCustomerFrom.DiscountPercentage = 0
        Me.UiCustomerFrom.EnableSecurity = False
        Me.UiCustomerFrom.FilterByShopID = 0
        Me.UiCustomerFrom.HaveEndDate = False
        Me.UiCustomerFrom.HelpKeyPressed = False
        Me.UiCustomerFrom.isCreditAllow = False
        Me.UiCustomerFrom.IsShopUser = False
        Me.UiCustomerFrom.Location = New System.Drawing.Point(90, 19)
        Me.UiCustomerFrom.MobilePhone = Nothing
        Me.UiCustomerFrom.Name = "UiCustomerFrom"
        Me.UiCustomerFrom.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCustomerFrom.SelectedCustomerShopID = 0
        Me.UiCustomerFrom.ShowAddCustomer = False
        Me.UiCustomerFrom.ShowOnlyCreditCustomers = False
        Me.UiCustomerFrom.Size = New System.Drawing.Size(151, 20)
        Me.UiCustomerFrom.TabIndex = 5
        Me.UiCustomerFrom.Tag = "IsRequired"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Customer To"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Customer From"
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(763, 445)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(239, 39)
        Me.btnGenerateReport.TabIndex = 2
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'grpDateRange
        '
        Me.grpDateRange.BackColor = System.Drawing.SystemColors.Control
        Me.grpDateRange.Controls.Add(Me.lblDateTo)
        Me.grpDateRange.Controls.Add(Me.lblDateFrom)
        Me.grpDateRange.Controls.Add(Me.dtpToDate)
        Me.grpDateRange.Controls.Add(Me.dtpFromDate)
        Me.grpDateRange.Location = New System.Drawing.Point(6, 94)
        Me.grpDateRange.Name = "grpDateRange"
        Me.grpDateRange.Size = New System.Drawing.Size(200, 70)
        Me.grpDateRange.TabIndex = 0
        Me.grpDateRange.TabStop = False
        Me.grpDateRange.Text = "Date Range"
        '
        'lblDateTo
        '
        Me.lblDateTo.AutoSize = True
        Me.lblDateTo.Location = New System.Drawing.Point(7, 46)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(46, 13)
        Me.lblDateTo.TabIndex = 2
        Me.lblDateTo.Text = "To Date"
        '
        'lblDateFrom
        '
        Me.lblDateFrom.AutoSize = True
        Me.lblDateFrom.Location = New System.Drawing.Point(7, 20)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(56, 13)
        Me.lblDateFrom.TabIndex = 0
        Me.lblDateFrom.Text = "From Date"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(90, 42)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpToDate.TabIndex = 3
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(90, 16)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpFromDate.TabIndex = 1
        '
        'frmCustomerSaleSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblrptTitle)
        Me.Controls.Add(Me.TabMemeberSalesandReceivable)
        Me.Name = "frmCustomerSaleSummary"
        Me.Text = "H-05 Customer Sale Summary Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabMemeberSalesandReceivable.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.grpLedger.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpDateRange.ResumeLayout(False)
        Me.grpDateRange.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents lblrptTitle As System.Windows.Forms.Label
    Friend WithEvents TabMemeberSalesandReceivable As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents grpLedger As System.Windows.Forms.GroupBox
    Friend WithEvents grpDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents lblDateTo As System.Windows.Forms.Label
    Friend WithEvents lblDateFrom As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCustomerTo As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents UiCustomerFrom As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents chkCustNoRange As System.Windows.Forms.CheckBox
End Class
