<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rptProductRetailPriceReport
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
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
        Me.TabProductRetail = New System.Windows.Forms.TabControl()
        Me.TabPgCriteria = New System.Windows.Forms.TabPage()
        Me.chkProductGroup = New System.Windows.Forms.CheckBox()
        Me.btnGenerateReport = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkViewDiscProduct = New System.Windows.Forms.CheckBox()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPgResult = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkProductDetail = New System.Windows.Forms.CheckBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlReportTemplate = New Zenbevel.uiCtrlReportTemplate()
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria()
        Me.UiCtrlGridBar = New Zenbevel.uiCtrlGridBar()
        Me.Panel3.SuspendLayout()
        Me.TabProductRetail.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(312, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "G-02 Product Retail Price Report"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnExit)
        Me.Panel3.Controls.Add(Me.btnFirst)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Controls.Add(Me.btnPrevious)
        Me.Panel3.Controls.Add(Me.btnDelete)
        Me.Panel3.Controls.Add(Me.btnNext)
        Me.Panel3.Controls.Add(Me.btnUpdate)
        Me.Panel3.Controls.Add(Me.btnLast)
        Me.Panel3.Controls.Add(Me.btnSave)
        Me.Panel3.Controls.Add(Me.btnNew)
        Me.Panel3.Location = New System.Drawing.Point(0, 556)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1030, 50)
        Me.Panel3.TabIndex = 1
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
        'TabProductRetail
        '
        Me.TabProductRetail.Controls.Add(Me.TabPgCriteria)
        Me.TabProductRetail.Controls.Add(Me.TabPgResult)
        Me.TabProductRetail.Location = New System.Drawing.Point(0, 31)
        Me.TabProductRetail.Margin = New System.Windows.Forms.Padding(0)
        Me.TabProductRetail.Name = "TabProductRetail"
        Me.TabProductRetail.Padding = New System.Drawing.Point(0, 0)
        Me.TabProductRetail.SelectedIndex = 0
        Me.TabProductRetail.Size = New System.Drawing.Size(1027, 518)
        Me.TabProductRetail.TabIndex = 0
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.chkProductGroup)
        Me.TabPgCriteria.Controls.Add(Me.btnGenerateReport)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox6)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1019, 492)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'chkProductGroup
        '
        Me.chkProductGroup.AutoSize = True
        Me.chkProductGroup.Location = New System.Drawing.Point(824, 423)
        Me.chkProductGroup.Name = "chkProductGroup"
        Me.chkProductGroup.Size = New System.Drawing.Size(111, 17)
        Me.chkProductGroup.TabIndex = 2
        Me.chkProductGroup.Text = "Attribute Grouping"
        Me.chkProductGroup.UseVisualStyleBackColor = True
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(824, 446)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(195, 39)
        Me.btnGenerateReport.TabIndex = 3
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(7, 54)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(811, 431)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.chkViewDiscProduct)
        Me.GroupBox3.Controls.Add(Me.dtpDate)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(812, 46)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'chkViewDiscProduct
        '
        Me.chkViewDiscProduct.AutoSize = True
        Me.chkViewDiscProduct.Location = New System.Drawing.Point(235, 18)
        Me.chkViewDiscProduct.Name = "chkViewDiscProduct"
        Me.chkViewDiscProduct.Size = New System.Drawing.Size(158, 17)
        Me.chkViewDiscProduct.TabIndex = 2
        Me.chkViewDiscProduct.Text = "View Only Discounted Items"
        Me.chkViewDiscProduct.UseVisualStyleBackColor = True
        '
        'dtpDate
        '
        Me.dtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDate.Location = New System.Drawing.Point(99, 16)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(113, 20)
        Me.dtpDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "For the Date of"
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.GroupBox8)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Size = New System.Drawing.Size(1019, 492)
        Me.TabPgResult.TabIndex = 1
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkProductDetail)
        Me.GroupBox8.Controls.Add(Me.grdAllRecords)
        Me.GroupBox8.Controls.Add(Me.UiCtrlGridBar)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1011, 485)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(6, 18)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(119, 17)
        Me.chkProductDetail.TabIndex = 8
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 43)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 436)
        Me.grdAllRecords.TabIndex = 7
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlReportTemplate
        '
        Me.UiCtrlReportTemplate.AdvanceComments = ""
        Me.UiCtrlReportTemplate.AdvanceQuery = ""
        Me.UiCtrlReportTemplate.CategoryIDs = ""
        Me.UiCtrlReportTemplate.Control = Me.ctrlProductSelection
        Me.UiCtrlReportTemplate.EndDateTimePicker = Nothing
        Me.UiCtrlReportTemplate.Form = Me
        Me.UiCtrlReportTemplate.FromDate = Nothing
        Me.UiCtrlReportTemplate.GroupIDs = ""
        Me.UiCtrlReportTemplate.HashTable = Nothing
        Me.UiCtrlReportTemplate.IsBasicReport = False
        Me.UiCtrlReportTemplate.LineItemIDs = ""
        Me.UiCtrlReportTemplate.Location = New System.Drawing.Point(749, 28)
        Me.UiCtrlReportTemplate.Name = "UiCtrlReportTemplate"
        Me.UiCtrlReportTemplate.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate.ReportHeader = ""
        Me.UiCtrlReportTemplate.ReportReference = ""
        Me.UiCtrlReportTemplate.SalePersonIDs = ""
        Me.UiCtrlReportTemplate.SalePersonList = Nothing
        Me.UiCtrlReportTemplate.ShopIDs = ""
        Me.UiCtrlReportTemplate.ShopList = Nothing
        Me.UiCtrlReportTemplate.Size = New System.Drawing.Size(275, 22)
        Me.UiCtrlReportTemplate.StartDateTimePicker = Me.dtpDate
        Me.UiCtrlReportTemplate.TabIndex = 2
        Me.UiCtrlReportTemplate.TemplateID = 0
        Me.UiCtrlReportTemplate.TemplateName = ""
        Me.UiCtrlReportTemplate.ToDate = Nothing
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(6, 19)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(799, 404)
        Me.ctrlProductSelection.TabIndex = 0
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'UiCtrlGridBar
        '
        Me.UiCtrlGridBar.Location = New System.Drawing.Point(131, 11)
        Me.UiCtrlGridBar.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar.Name = "UiCtrlGridBar"
        Me.UiCtrlGridBar.Size = New System.Drawing.Size(878, 30)
        Me.UiCtrlGridBar.TabIndex = 6
        Me.UiCtrlGridBar.TabStop = False
        '
        'rptProductRetailPriceReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.ControlBox = False
        Me.Controls.Add(Me.UiCtrlReportTemplate)
        Me.Controls.Add(Me.TabProductRetail)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "rptProductRetailPriceReport"
        Me.Text = "G-02 Product Retail Price Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.Panel3.ResumeLayout(False)
        Me.TabProductRetail.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.TabPgCriteria.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPgResult.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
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
    Friend WithEvents TabProductRetail As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar As Zenbevel.uiCtrlGridBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents UiCtrlReportTemplate As Zenbevel.uiCtrlReportTemplate
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewDiscProduct As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductGroup As System.Windows.Forms.CheckBox
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
End Class
