<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPostDatedEnteries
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
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbl = New System.Windows.Forms.Label
        Me.TabCategoryWiseSalesReport = New System.Windows.Forms.TabControl
        Me.lstShopInfo = New Zenbevel.uiListControl
        Me.UiCtrlReportTemplate1 = New Zenbevel.uiCtrlReportTemplate
        Me.Panel1.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabCategoryWiseSalesReport.SuspendLayout()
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
        Me.Panel1.Location = New System.Drawing.Point(-2, 554)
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
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(776, 459)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(237, 36)
        Me.btnGenerateReport.TabIndex = 5
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'dtpFromDate
        '
        Me.dtpFromDate.CustomFormat = "dd-MMM-yyyy   hh:mm:ss tt"
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(57, 19)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(232, 20)
        Me.dtpFromDate.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(2, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(229, 24)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "B-05 Post Dated Entries"
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 497)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl)
        Me.GroupBox1.Controls.Add(Me.lstShopInfo)
        Me.GroupBox1.Controls.Add(Me.dtpFromDate)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1008, 453)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(6, 19)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(30, 13)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "Date"
        '
        'TabCategoryWiseSalesReport
        '
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgCriteria)
        Me.TabCategoryWiseSalesReport.Location = New System.Drawing.Point(-2, 27)
        Me.TabCategoryWiseSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCategoryWiseSalesReport.Name = "TabCategoryWiseSalesReport"
        Me.TabCategoryWiseSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.SelectedIndex = 0
        Me.TabCategoryWiseSalesReport.Size = New System.Drawing.Size(1028, 523)
        Me.TabCategoryWiseSalesReport.TabIndex = 16
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = Utility.Utility.EnumProjectForms.None
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(9, 50)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = False
        Me.lstShopInfo.ShowMagnifierButton = False
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = False
        Me.lstShopInfo.ShowSelectall = False
        Me.lstShopInfo.Size = New System.Drawing.Size(309, 397)
        Me.lstShopInfo.TabIndex = 1
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'UiCtrlReportTemplate1
        '
        Me.UiCtrlReportTemplate1.AdvanceComments = ""
        Me.UiCtrlReportTemplate1.AdvanceQuery = ""
        Me.UiCtrlReportTemplate1.CategoryIDs = ""
        Me.UiCtrlReportTemplate1.Control = Nothing
        Me.UiCtrlReportTemplate1.EndDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.Form = Nothing
        Me.UiCtrlReportTemplate1.FromDate = Nothing
        Me.UiCtrlReportTemplate1.GroupIDs = ""
        Me.UiCtrlReportTemplate1.HashTable = Nothing
        Me.UiCtrlReportTemplate1.IsBasicReport = False
        Me.UiCtrlReportTemplate1.LineItemIDs = ""
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(780, 29)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Nothing
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(239, 21)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Nothing
        Me.UiCtrlReportTemplate1.TabIndex = 15
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'frmPostDatedEnteries
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TabCategoryWiseSalesReport)
        Me.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.KeyPreview = True
        Me.Name = "frmPostDatedEnteries"
        Me.Text = "B-05 Post Dated Entries"
        Me.Panel1.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabCategoryWiseSalesReport.ResumeLayout(False)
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
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents TabCategoryWiseSalesReport As System.Windows.Forms.TabControl
    Friend WithEvents UiCtrlReportTemplate1 As Zenbevel.uiCtrlReportTemplate
    Friend WithEvents lbl As System.Windows.Forms.Label
End Class
