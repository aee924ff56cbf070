<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefMembershipCard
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
        Me.TabMemberBulkGen = New System.Windows.Forms.TabControl()
        Me.TabPgMemberBulkGen = New System.Windows.Forms.TabPage()
        Me.grdResult = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpMultipleMemberSearch = New System.Windows.Forms.GroupBox()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.cboMembershipType = New System.Windows.Forms.ComboBox()
        Me.lblMemberType = New System.Windows.Forms.Label()
        Me.lblNoOfMemberCards = New System.Windows.Forms.Label()
        Me.txtMemershipCards = New System.Windows.Forms.TextBox()
        Me.cboShop = New System.Windows.Forms.ComboBox()
        Me.lblShop = New System.Windows.Forms.Label()
        Me.btnGenerateMemberCards = New System.Windows.Forms.Button()
        Me.grpAvaliableRange = New System.Windows.Forms.GroupBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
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
        Me.TabMemberBulkGen.SuspendLayout()
        Me.TabPgMemberBulkGen.SuspendLayout()
        Me.grdResult.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpMultipleMemberSearch.SuspendLayout()
        Me.grpAvaliableRange.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabMemberBulkGen
        '
        Me.TabMemberBulkGen.Controls.Add(Me.TabPgMemberBulkGen)
        Me.TabMemberBulkGen.Location = New System.Drawing.Point(1, 1)
        Me.TabMemberBulkGen.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMemberBulkGen.Name = "TabMemberBulkGen"
        Me.TabMemberBulkGen.Padding = New System.Drawing.Point(0, 0)
        Me.TabMemberBulkGen.SelectedIndex = 0
        Me.TabMemberBulkGen.Size = New System.Drawing.Size(1021, 555)
        Me.TabMemberBulkGen.TabIndex = 0
        '
        'TabPgMemberBulkGen
        '
        Me.TabPgMemberBulkGen.Controls.Add(Me.grdResult)
        Me.TabPgMemberBulkGen.Controls.Add(Me.GroupBox1)
        Me.TabPgMemberBulkGen.Location = New System.Drawing.Point(4, 22)
        Me.TabPgMemberBulkGen.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgMemberBulkGen.Name = "TabPgMemberBulkGen"
        Me.TabPgMemberBulkGen.Size = New System.Drawing.Size(1013, 529)
        Me.TabPgMemberBulkGen.TabIndex = 0
        Me.TabPgMemberBulkGen.Text = "Member Bulk Card Generation"
        Me.TabPgMemberBulkGen.UseVisualStyleBackColor = True
        '
        'grdResult
        '
        Me.grdResult.Controls.Add(Me.grdAllRecords)
        Me.grdResult.Controls.Add(Me.UiCtrlGridBar1)
        Me.grdResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grdResult.Location = New System.Drawing.Point(6, 145)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.Size = New System.Drawing.Size(1003, 381)
        Me.grdResult.TabIndex = 1
        Me.grdResult.TabStop = False
        Me.grdResult.Text = "Result"
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 51)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 328)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 20)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpMultipleMemberSearch)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 141)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpMultipleMemberSearch
        '
        Me.grpMultipleMemberSearch.Controls.Add(Me.dtpStartDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblEndDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.dtpEndDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblStartDate)
        Me.grpMultipleMemberSearch.Controls.Add(Me.cboMembershipType)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblMemberType)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblNoOfMemberCards)
        Me.grpMultipleMemberSearch.Controls.Add(Me.txtMemershipCards)
        Me.grpMultipleMemberSearch.Controls.Add(Me.cboShop)
        Me.grpMultipleMemberSearch.Controls.Add(Me.lblShop)
        Me.grpMultipleMemberSearch.Controls.Add(Me.btnGenerateMemberCards)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpAvaliableRange)
        Me.grpMultipleMemberSearch.Location = New System.Drawing.Point(6, 13)
        Me.grpMultipleMemberSearch.Name = "grpMultipleMemberSearch"
        Me.grpMultipleMemberSearch.Size = New System.Drawing.Size(991, 123)
        Me.grpMultipleMemberSearch.TabIndex = 0
        Me.grpMultipleMemberSearch.TabStop = False
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(685, 20)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(134, 20)
        Me.dtpStartDate.TabIndex = 8
        '
        'lblEndDate
        '
        Me.lblEndDate.Location = New System.Drawing.Point(558, 46)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(121, 17)
        Me.lblEndDate.TabIndex = 9
        Me.lblEndDate.Text = "Membership Expiry Date"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndDate.Location = New System.Drawing.Point(685, 45)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(134, 20)
        Me.dtpEndDate.TabIndex = 10
        '
        'lblStartDate
        '
        Me.lblStartDate.Location = New System.Drawing.Point(558, 21)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(121, 17)
        Me.lblStartDate.TabIndex = 7
        Me.lblStartDate.Text = "Membership Start Date"
        '
        'cboMembershipType
        '
        Me.cboMembershipType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMembershipType.FormattingEnabled = True
        Me.cboMembershipType.Location = New System.Drawing.Point(138, 73)
        Me.cboMembershipType.Name = "cboMembershipType"
        Me.cboMembershipType.Size = New System.Drawing.Size(138, 21)
        Me.cboMembershipType.TabIndex = 5
        Me.cboMembershipType.Tag = "IsRequired"
        '
        'lblMemberType
        '
        Me.lblMemberType.Location = New System.Drawing.Point(6, 76)
        Me.lblMemberType.Name = "lblMemberType"
        Me.lblMemberType.Size = New System.Drawing.Size(92, 15)
        Me.lblMemberType.TabIndex = 4
        Me.lblMemberType.Text = "Membership Type"
        '
        'lblNoOfMemberCards
        '
        Me.lblNoOfMemberCards.Location = New System.Drawing.Point(6, 50)
        Me.lblNoOfMemberCards.Name = "lblNoOfMemberCards"
        Me.lblNoOfMemberCards.Size = New System.Drawing.Size(126, 15)
        Me.lblNoOfMemberCards.TabIndex = 2
        Me.lblNoOfMemberCards.Text = "No. of Membership Cards"
        '
        'txtMemershipCards
        '
        Me.txtMemershipCards.Location = New System.Drawing.Point(138, 47)
        Me.txtMemershipCards.MaxLength = 25
        Me.txtMemershipCards.Name = "txtMemershipCards"
        Me.txtMemershipCards.Size = New System.Drawing.Size(138, 20)
        Me.txtMemershipCards.TabIndex = 3
        Me.txtMemershipCards.Tag = ""
        '
        'cboShop
        '
        Me.cboShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShop.FormattingEnabled = True
        Me.cboShop.Location = New System.Drawing.Point(138, 20)
        Me.cboShop.Name = "cboShop"
        Me.cboShop.Size = New System.Drawing.Size(138, 21)
        Me.cboShop.TabIndex = 1
        Me.cboShop.Tag = "IsRequired"
        '
        'lblShop
        '
        Me.lblShop.Location = New System.Drawing.Point(6, 23)
        Me.lblShop.Name = "lblShop"
        Me.lblShop.Size = New System.Drawing.Size(92, 15)
        Me.lblShop.TabIndex = 0
        Me.lblShop.Text = "Shop Name"
        '
        'btnGenerateMemberCards
        '
        Me.btnGenerateMemberCards.Location = New System.Drawing.Point(685, 79)
        Me.btnGenerateMemberCards.Name = "btnGenerateMemberCards"
        Me.btnGenerateMemberCards.Size = New System.Drawing.Size(134, 28)
        Me.btnGenerateMemberCards.TabIndex = 11
        Me.btnGenerateMemberCards.Tag = "HideText"
        Me.btnGenerateMemberCards.Text = "Generate Membership >>"
        Me.btnGenerateMemberCards.UseVisualStyleBackColor = True
        '
        'grpAvaliableRange
        '
        Me.grpAvaliableRange.Controls.Add(Me.lblTo)
        Me.grpAvaliableRange.Controls.Add(Me.txtTo)
        Me.grpAvaliableRange.Controls.Add(Me.lblFrom)
        Me.grpAvaliableRange.Controls.Add(Me.txtFrom)
        Me.grpAvaliableRange.Location = New System.Drawing.Point(299, 15)
        Me.grpAvaliableRange.Name = "grpAvaliableRange"
        Me.grpAvaliableRange.Size = New System.Drawing.Size(221, 82)
        Me.grpAvaliableRange.TabIndex = 6
        Me.grpAvaliableRange.TabStop = False
        Me.grpAvaliableRange.Text = "Membership Avaliable Range"
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(11, 54)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(55, 15)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "To"
        '
        'txtTo
        '
        Me.txtTo.Enabled = False
        Me.txtTo.Location = New System.Drawing.Point(72, 51)
        Me.txtTo.MaxLength = 25
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(130, 20)
        Me.txtTo.TabIndex = 3
        Me.txtTo.Tag = ""
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(11, 27)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(55, 15)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "From"
        '
        'txtFrom
        '
        Me.txtFrom.Enabled = False
        Me.txtFrom.Location = New System.Drawing.Point(72, 24)
        Me.txtFrom.MaxLength = 25
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(130, 20)
        Me.txtFrom.TabIndex = 1
        Me.txtFrom.Tag = ""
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
        Me.Panel1.TabIndex = 4
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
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
        'frmDefMembershipCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabMemberBulkGen)
        Me.KeyPreview = True
        Me.Name = "frmDefMembershipCard"
        Me.Text = "Membership Bulk Cards Generation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabMemberBulkGen.ResumeLayout(False)
        Me.TabPgMemberBulkGen.ResumeLayout(False)
        Me.grdResult.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpMultipleMemberSearch.ResumeLayout(False)
        Me.grpMultipleMemberSearch.PerformLayout()
        Me.grpAvaliableRange.ResumeLayout(False)
        Me.grpAvaliableRange.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabMemberBulkGen As System.Windows.Forms.TabControl
    Friend WithEvents TabPgMemberBulkGen As System.Windows.Forms.TabPage
    Friend WithEvents grdResult As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpMultipleMemberSearch As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateMemberCards As System.Windows.Forms.Button
    Friend WithEvents grpAvaliableRange As System.Windows.Forms.GroupBox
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
    Friend WithEvents cboMembershipType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMemberType As System.Windows.Forms.Label
    Friend WithEvents lblNoOfMemberCards As System.Windows.Forms.Label
    Friend WithEvents txtMemershipCards As System.Windows.Forms.TextBox
    Friend WithEvents cboShop As System.Windows.Forms.ComboBox
    Friend WithEvents lblShop As System.Windows.Forms.Label
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox

End Class
