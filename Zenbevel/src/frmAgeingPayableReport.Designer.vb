<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgeingPayableReport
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
        Me.TabCategoryWiseSalesReport = New System.Windows.Forms.TabControl
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.optTotalAmount = New System.Windows.Forms.RadioButton
        Me.optVendorName = New System.Windows.Forms.RadioButton
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblAgeingDate = New System.Windows.Forms.Label
        Me.dtpAgeingDate = New System.Windows.Forms.DateTimePicker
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
        Me.UiCtrlReportTemplate1 = New Zenbevel.uiCtrlReportTemplate
        Me.TabCategoryWiseSalesReport.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCategoryWiseSalesReport
        '
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgCriteria)
        Me.TabCategoryWiseSalesReport.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCategoryWiseSalesReport.Location = New System.Drawing.Point(9, 34)
        Me.TabCategoryWiseSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCategoryWiseSalesReport.Name = "TabCategoryWiseSalesReport"
        Me.TabCategoryWiseSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.SelectedIndex = 0
        Me.TabCategoryWiseSalesReport.Size = New System.Drawing.Size(1022, 522)
        Me.TabCategoryWiseSalesReport.TabIndex = 15
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 23)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1014, 495)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox13)
        Me.GroupBox1.Controls.Add(Me.btnGenerateReport)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(1002, 488)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'GroupBox13
        '
        Me.GroupBox13.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox13.Controls.Add(Me.optTotalAmount)
        Me.GroupBox13.Controls.Add(Me.optVendorName)
        Me.GroupBox13.Location = New System.Drawing.Point(11, 70)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(349, 47)
        Me.GroupBox13.TabIndex = 10
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Sort By"
        '
        'optTotalAmount
        '
        Me.optTotalAmount.Location = New System.Drawing.Point(203, 16)
        Me.optTotalAmount.Name = "optTotalAmount"
        Me.optTotalAmount.Size = New System.Drawing.Size(112, 24)
        Me.optTotalAmount.TabIndex = 1
        Me.optTotalAmount.Text = "Total Amount"
        Me.optTotalAmount.UseVisualStyleBackColor = True
        '
        'optVendorName
        '
        Me.optVendorName.Checked = True
        Me.optVendorName.Location = New System.Drawing.Point(78, 16)
        Me.optVendorName.Name = "optVendorName"
        Me.optVendorName.Size = New System.Drawing.Size(111, 18)
        Me.optVendorName.TabIndex = 0
        Me.optVendorName.TabStop = True
        Me.optVendorName.Text = "Vendor Name"
        Me.optVendorName.UseVisualStyleBackColor = True
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(806, 440)
        Me.btnGenerateReport.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(188, 42)
        Me.btnGenerateReport.TabIndex = 9
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.lblAgeingDate)
        Me.GroupBox4.Controls.Add(Me.dtpAgeingDate)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 18)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(349, 47)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ageing Date"
        '
        'lblAgeingDate
        '
        Me.lblAgeingDate.AutoSize = True
        Me.lblAgeingDate.Location = New System.Drawing.Point(78, 18)
        Me.lblAgeingDate.Name = "lblAgeingDate"
        Me.lblAgeingDate.Size = New System.Drawing.Size(84, 14)
        Me.lblAgeingDate.TabIndex = 9
        Me.lblAgeingDate.Text = "Ageing Date"
        '
        'dtpAgeingDate
        '
        Me.dtpAgeingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpAgeingDate.Location = New System.Drawing.Point(203, 18)
        Me.dtpAgeingDate.Name = "dtpAgeingDate"
        Me.dtpAgeingDate.Size = New System.Drawing.Size(119, 22)
        Me.dtpAgeingDate.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(274, 24)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "A-24 Ageing Payable Report"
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
        Me.Panel1.TabIndex = 17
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
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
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
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(793, 36)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Nothing
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(230, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpAgeingDate
        Me.UiCtrlReportTemplate1.TabIndex = 2
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'frmAgeingPayableReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TabCategoryWiseSalesReport)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgeingPayableReport"
        Me.Text = "A-24 Ageing Payable Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCategoryWiseSalesReport.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabCategoryWiseSalesReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpAgeingDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblAgeingDate As System.Windows.Forms.Label
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents optTotalAmount As System.Windows.Forms.RadioButton
    Friend WithEvents optVendorName As System.Windows.Forms.RadioButton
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
    Friend WithEvents UiCtrlReportTemplate1 As Zenbevel.uiCtrlReportTemplate
End Class
