<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShopMessages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShopMessages))
        Dim uigrdMessages_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.TabCategoryWiseSalesReport = New System.Windows.Forms.TabControl()
        Me.TabPgCriteria = New System.Windows.Forms.TabPage()
        Me.grdResult = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uigrdMessages = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.grpShopInfo = New System.Windows.Forms.GroupBox()
        Me.lstShopInfo = New Zenbevel.uiListControl()
        Me.btnGenerateReport = New System.Windows.Forms.Button()
        Me.uiPanelDateRange = New System.Windows.Forms.GroupBox()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.uiPanelStatus = New System.Windows.Forms.GroupBox()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.optUnRead = New System.Windows.Forms.RadioButton()
        Me.optRead = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblWordCounter = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.uictrlButtonPanels = New System.Windows.Forms.Panel()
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
        Me.TabCategoryWiseSalesReport.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.grdResult.SuspendLayout()
        CType(Me.uigrdMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShopInfo.SuspendLayout()
        Me.uiPanelDateRange.SuspendLayout()
        Me.uiPanelStatus.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.uictrlButtonPanels.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCategoryWiseSalesReport
        '
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgCriteria)
        Me.TabCategoryWiseSalesReport.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCategoryWiseSalesReport.Location = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCategoryWiseSalesReport.Name = "TabCategoryWiseSalesReport"
        Me.TabCategoryWiseSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.SelectedIndex = 0
        Me.TabCategoryWiseSalesReport.Size = New System.Drawing.Size(1028, 549)
        Me.TabCategoryWiseSalesReport.TabIndex = 12
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.grdResult)
        Me.TabPgCriteria.Controls.Add(Me.grpShopInfo)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox1)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 23)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 522)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'grdResult
        '
        Me.grdResult.Controls.Add(Me.Label2)
        Me.grdResult.Controls.Add(Me.uigrdMessages)
        Me.grdResult.Controls.Add(Me.UiCtrlGridBar2)
        Me.grdResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grdResult.Location = New System.Drawing.Point(7, 252)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.Size = New System.Drawing.Size(1004, 265)
        Me.grdResult.TabIndex = 6
        Me.grdResult.TabStop = False
        Me.grdResult.Text = "Result"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 236)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(426, 14)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Double click on message to change the status (Read to Unread)"
        '
        'uigrdMessages
        '
        Me.uigrdMessages.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        uigrdMessages_DesignTimeLayout.LayoutString = resources.GetString("uigrdMessages_DesignTimeLayout.LayoutString")
        Me.uigrdMessages.DesignTimeLayout = uigrdMessages_DesignTimeLayout
        Me.uigrdMessages.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.uigrdMessages.EmptyRows = True
        Me.uigrdMessages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.uigrdMessages.GroupByBoxVisible = False
        Me.uigrdMessages.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.uigrdMessages.Location = New System.Drawing.Point(2, 51)
        Me.uigrdMessages.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uigrdMessages.Name = "uigrdMessages"
        Me.uigrdMessages.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.uigrdMessages.Size = New System.Drawing.Size(989, 182)
        Me.uigrdMessages.TabIndex = 7
        Me.uigrdMessages.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.uigrdMessages.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(4, 20)
        Me.UiCtrlGridBar2.MyGrid = Me.uigrdMessages
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar2.TabIndex = 6
        Me.UiCtrlGridBar2.TabStop = False
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.lstShopInfo)
        Me.grpShopInfo.Controls.Add(Me.btnGenerateReport)
        Me.grpShopInfo.Controls.Add(Me.uiPanelDateRange)
        Me.grpShopInfo.Controls.Add(Me.uiPanelStatus)
        Me.grpShopInfo.Location = New System.Drawing.Point(713, 3)
        Me.grpShopInfo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grpShopInfo.Size = New System.Drawing.Size(297, 243)
        Me.grpShopInfo.TabIndex = 1
        Me.grpShopInfo.TabStop = False
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = Utility.EnumProjectForms._Items_Maintenance
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(14, 10)
        Me.lstShopInfo.Margin = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = False
        Me.lstShopInfo.ShowMagnifierButton = False
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = False
        Me.lstShopInfo.ShowSelectall = False
        Me.lstShopInfo.Size = New System.Drawing.Size(278, 94)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(155, 214)
        Me.btnGenerateReport.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(130, 25)
        Me.btnGenerateReport.TabIndex = 14
        Me.btnGenerateReport.Text = "Show Messages"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'uiPanelDateRange
        '
        Me.uiPanelDateRange.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelDateRange.Controls.Add(Me.dtpToDate)
        Me.uiPanelDateRange.Controls.Add(Me.Label1)
        Me.uiPanelDateRange.Controls.Add(Me.dtpFromDate)
        Me.uiPanelDateRange.Location = New System.Drawing.Point(15, 110)
        Me.uiPanelDateRange.Name = "uiPanelDateRange"
        Me.uiPanelDateRange.Size = New System.Drawing.Size(266, 47)
        Me.uiPanelDateRange.TabIndex = 12
        Me.uiPanelDateRange.TabStop = False
        Me.uiPanelDateRange.Text = "Date Range"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(140, 20)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(110, 22)
        Me.dtpToDate.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(119, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "_"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(6, 20)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(110, 22)
        Me.dtpFromDate.TabIndex = 0
        '
        'uiPanelStatus
        '
        Me.uiPanelStatus.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelStatus.Controls.Add(Me.optAll)
        Me.uiPanelStatus.Controls.Add(Me.optUnRead)
        Me.uiPanelStatus.Controls.Add(Me.optRead)
        Me.uiPanelStatus.Location = New System.Drawing.Point(15, 162)
        Me.uiPanelStatus.Name = "uiPanelStatus"
        Me.uiPanelStatus.Size = New System.Drawing.Size(266, 47)
        Me.uiPanelStatus.TabIndex = 11
        Me.uiPanelStatus.TabStop = False
        Me.uiPanelStatus.Text = "Status"
        '
        'optAll
        '
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(169, 18)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(40, 18)
        Me.optAll.TabIndex = 2
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'optUnRead
        '
        Me.optUnRead.Location = New System.Drawing.Point(77, 18)
        Me.optUnRead.Name = "optUnRead"
        Me.optUnRead.Size = New System.Drawing.Size(80, 18)
        Me.optUnRead.TabIndex = 1
        Me.optUnRead.Text = "Un-Read"
        Me.optUnRead.UseVisualStyleBackColor = True
        '
        'optRead
        '
        Me.optRead.Location = New System.Drawing.Point(6, 18)
        Me.optRead.Name = "optRead"
        Me.optRead.Size = New System.Drawing.Size(59, 18)
        Me.optRead.TabIndex = 0
        Me.optRead.Text = "Read"
        Me.optRead.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblMessage)
        Me.GroupBox1.Controls.Add(Me.lblWordCounter)
        Me.GroupBox1.Controls.Add(Me.txtMessage)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(699, 243)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(15, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(64, 14)
        Me.lblMessage.TabIndex = 16
        Me.lblMessage.Text = "Message"
        '
        'lblWordCounter
        '
        Me.lblWordCounter.AutoSize = True
        Me.lblWordCounter.Location = New System.Drawing.Point(15, 219)
        Me.lblWordCounter.Name = "lblWordCounter"
        Me.lblWordCounter.Size = New System.Drawing.Size(49, 14)
        Me.lblWordCounter.TabIndex = 15
        Me.lblWordCounter.Text = "Label2"
        '
        'txtMessage
        '
        Me.txtMessage.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(12, 33)
        Me.txtMessage.MaxLength = 1500
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(673, 176)
        Me.txtMessage.TabIndex = 13
        '
        'uictrlButtonPanels
        '
        Me.uictrlButtonPanels.Controls.Add(Me.btnExit)
        Me.uictrlButtonPanels.Controls.Add(Me.btnFirst)
        Me.uictrlButtonPanels.Controls.Add(Me.btnCancel)
        Me.uictrlButtonPanels.Controls.Add(Me.btnPrevious)
        Me.uictrlButtonPanels.Controls.Add(Me.btnDelete)
        Me.uictrlButtonPanels.Controls.Add(Me.btnNext)
        Me.uictrlButtonPanels.Controls.Add(Me.btnUpdate)
        Me.uictrlButtonPanels.Controls.Add(Me.btnLast)
        Me.uictrlButtonPanels.Controls.Add(Me.btnSave)
        Me.uictrlButtonPanels.Controls.Add(Me.btnNew)
        Me.uictrlButtonPanels.Location = New System.Drawing.Point(9, 552)
        Me.uictrlButtonPanels.Margin = New System.Windows.Forms.Padding(0)
        Me.uictrlButtonPanels.Name = "uictrlButtonPanels"
        Me.uictrlButtonPanels.Size = New System.Drawing.Size(1015, 50)
        Me.uictrlButtonPanels.TabIndex = 13
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(950, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 9
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 3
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
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 7
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 6
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 0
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
        'frmShopMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 736)
        Me.ControlBox = False
        Me.Controls.Add(Me.uictrlButtonPanels)
        Me.Controls.Add(Me.TabCategoryWiseSalesReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShopMessages"
        Me.Text = "Shop Messages"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCategoryWiseSalesReport.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.grdResult.ResumeLayout(False)
        Me.grdResult.PerformLayout()
        CType(Me.uigrdMessages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShopInfo.ResumeLayout(False)
        Me.uiPanelDateRange.ResumeLayout(False)
        Me.uiPanelDateRange.PerformLayout()
        Me.uiPanelStatus.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.uictrlButtonPanels.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCategoryWiseSalesReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiPanelStatus As System.Windows.Forms.GroupBox
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Friend WithEvents optUnRead As System.Windows.Forms.RadioButton
    Friend WithEvents optRead As System.Windows.Forms.RadioButton
    Friend WithEvents uiPanelDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents grdResult As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar2 As Zenbevel.uiCtrlGridBar
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents uigrdMessages As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblWordCounter As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uictrlButtonPanels As System.Windows.Forms.Panel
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
End Class
