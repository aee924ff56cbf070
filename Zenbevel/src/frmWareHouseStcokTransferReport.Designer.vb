<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWareHouseStcokTransferReport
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.btnFill = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkProductGroup = New System.Windows.Forms.CheckBox
        Me.lstShopInfo = New Zenbevel.uiListControl
        Me.UiCtrlReportTemplate1 = New Zenbevel.uiCtrlReportTemplate
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.Panel1.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.UiCtrlReportTemplate1)
        Me.Panel1.Location = New System.Drawing.Point(766, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(244, 27)
        Me.Panel1.TabIndex = 4
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = "dd/MMM/yyyy"
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(136, 14)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(105, 20)
        Me.dtpEnd.TabIndex = 2
        '
        'dtpFrom
        '
        Me.dtpFrom.CustomFormat = "dd/MMM/yyyy"
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFrom.Location = New System.Drawing.Point(6, 14)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(105, 20)
        Me.dtpFrom.TabIndex = 0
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
        Me.btnNext.Location = New System.Drawing.Point(110, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(8, 34)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(711, 442)
        Me.grdAllRecords.TabIndex = 1
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'btnFill
        '
        Me.btnFill.Location = New System.Drawing.Point(401, 38)
        Me.btnFill.Name = "btnFill"
        Me.btnFill.Size = New System.Drawing.Size(171, 32)
        Me.btnFill.TabIndex = 3
        Me.btnFill.Text = "Generate Report>>>>>"
        Me.btnFill.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(56, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(958, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.UiCtrlGridBar1)
        Me.Panel2.Controls.Add(Me.grdAllRecords)
        Me.Panel2.Location = New System.Drawing.Point(284, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(726, 483)
        Me.Panel2.TabIndex = 5
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(2, 0)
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
        Me.btnLast.Location = New System.Drawing.Point(164, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(3, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(374, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "D-28 Warehouse Stock Transfer Report"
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
        Me.Panel3.TabIndex = 26
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dtpEnd)
        Me.GroupBox1.Controls.Add(Me.dtpFrom)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 41)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date Range"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(117, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "_"
        '
        'chkProductGroup
        '
        Me.chkProductGroup.AutoSize = True
        Me.chkProductGroup.Location = New System.Drawing.Point(284, 53)
        Me.chkProductGroup.Name = "chkProductGroup"
        Me.chkProductGroup.Size = New System.Drawing.Size(111, 17)
        Me.chkProductGroup.TabIndex = 27
        Me.chkProductGroup.Text = "Attribute Grouping"
        Me.chkProductGroup.UseVisualStyleBackColor = True
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(7, 72)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = True
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = True
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(273, 483)
        Me.lstShopInfo.TabIndex = 2
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'UiCtrlReportTemplate1
        '
        Me.UiCtrlReportTemplate1.AdvanceComments = ""
        Me.UiCtrlReportTemplate1.AdvanceQuery = ""
        Me.UiCtrlReportTemplate1.CategoryIDs = ""
        Me.UiCtrlReportTemplate1.Control = Nothing
        Me.UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpEnd
        Me.UiCtrlReportTemplate1.Form = Me
        Me.UiCtrlReportTemplate1.FromDate = Nothing
        Me.UiCtrlReportTemplate1.GroupIDs = ""
        Me.UiCtrlReportTemplate1.HashTable = Nothing
        Me.UiCtrlReportTemplate1.IsBasicReport = False
        Me.UiCtrlReportTemplate1.LineItemIDs = ""
        Me.UiCtrlReportTemplate1.Location = New System.Drawing.Point(4, 2)
        Me.UiCtrlReportTemplate1.Name = "UiCtrlReportTemplate1"
        Me.UiCtrlReportTemplate1.ProductBaseAttribute1 = ""
        Me.UiCtrlReportTemplate1.ProductBaseAttribute2 = ""
        Me.UiCtrlReportTemplate1.ReportHeader = ""
        Me.UiCtrlReportTemplate1.ReportReference = ""
        Me.UiCtrlReportTemplate1.SalePersonIDs = ""
        Me.UiCtrlReportTemplate1.SalePersonList = Nothing
        Me.UiCtrlReportTemplate1.ShopIDs = ""
        Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
        Me.UiCtrlReportTemplate1.Size = New System.Drawing.Size(236, 22)
        Me.UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpFrom
        Me.UiCtrlReportTemplate1.TabIndex = 0
        Me.UiCtrlReportTemplate1.TemplateID = 0
        Me.UiCtrlReportTemplate1.TemplateName = ""
        Me.UiCtrlReportTemplate1.ToDate = Nothing
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(7, 3)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(718, 30)
        Me.UiCtrlGridBar1.TabIndex = 0
        Me.UiCtrlGridBar1.TabStop = False
        '
        'frmWareHouseStcokTransferReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkProductGroup)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lstShopInfo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnFill)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel3)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWareHouseStcokTransferReport"
        Me.Text = "D-28 Warehouse Stcok Transfer Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiCtrlReportTemplate1 As Zenbevel.uiCtrlReportTemplate
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnFill As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkProductGroup As System.Windows.Forms.CheckBox
End Class
