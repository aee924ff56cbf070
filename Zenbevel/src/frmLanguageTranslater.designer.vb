<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguageTranslater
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.cboFormGroups = New System.Windows.Forms.ComboBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblFormGroups = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.TabPgGroupRights = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.chkGenerate = New System.Windows.Forms.CheckBox()
        Me.btnGenerateAll = New System.Windows.Forms.Button()
        Me.btnExpnd1stLevel = New System.Windows.Forms.Button()
        Me.btnExpnd2ndLevel = New System.Windows.Forms.Button()
        Me.lstFormCategories = New Zenbevel.uiListControl()
        Me.TabGroupRights = New System.Windows.Forms.TabControl()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgGroupRights.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabGroupRights.SuspendLayout()
        Me.SuspendLayout()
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
        'cboFormGroups
        '
        Me.cboFormGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormGroups.FormattingEnabled = True
        Me.cboFormGroups.Items.AddRange(New Object() {"Forms", "Messages", "Menu"})
        Me.cboFormGroups.Location = New System.Drawing.Point(3, 33)
        Me.cboFormGroups.Name = "cboFormGroups"
        Me.cboFormGroups.Size = New System.Drawing.Size(206, 21)
        Me.cboFormGroups.TabIndex = 1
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
        'lblFormGroups
        '
        Me.lblFormGroups.Location = New System.Drawing.Point(8, 14)
        Me.lblFormGroups.Name = "lblFormGroups"
        Me.lblFormGroups.Size = New System.Drawing.Size(100, 15)
        Me.lblFormGroups.TabIndex = 0
        Me.lblFormGroups.Text = "Object Type"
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
        Me.Panel1.Location = New System.Drawing.Point(2, 559)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(236, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(773, 522)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.AutomaticSort = False
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(8, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(759, 478)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlToControl
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(763, 25)
        Me.UiCtrlGridBar1.TabIndex = 0
        Me.UiCtrlGridBar1.TabStop = False
        '
        'TabPgGroupRights
        '
        Me.TabPgGroupRights.Controls.Add(Me.GroupBox2)
        Me.TabPgGroupRights.Controls.Add(Me.GroupBox1)
        Me.TabPgGroupRights.Location = New System.Drawing.Point(4, 22)
        Me.TabPgGroupRights.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgGroupRights.Name = "TabPgGroupRights"
        Me.TabPgGroupRights.Size = New System.Drawing.Size(1020, 532)
        Me.TabPgGroupRights.TabIndex = 0
        Me.TabPgGroupRights.Text = "Language Translator"
        Me.TabPgGroupRights.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnLoad)
        Me.GroupBox1.Controls.Add(Me.chkGenerate)
        Me.GroupBox1.Controls.Add(Me.btnGenerateAll)
        Me.GroupBox1.Controls.Add(Me.btnExpnd1stLevel)
        Me.GroupBox1.Controls.Add(Me.btnExpnd2ndLevel)
        Me.GroupBox1.Controls.Add(Me.lstFormCategories)
        Me.GroupBox1.Controls.Add(Me.cboFormGroups)
        Me.GroupBox1.Controls.Add(Me.lblFormGroups)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(221, 522)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(3, 359)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(200, 23)
        Me.btnLoad.TabIndex = 7
        Me.btnLoad.Text = "Load From File"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'chkGenerate
        '
        Me.chkGenerate.AutoSize = True
        Me.chkGenerate.Location = New System.Drawing.Point(6, 307)
        Me.chkGenerate.Name = "chkGenerate"
        Me.chkGenerate.Size = New System.Drawing.Size(100, 17)
        Me.chkGenerate.TabIndex = 6
        Me.chkGenerate.Text = "Generate Script"
        Me.chkGenerate.UseVisualStyleBackColor = True
        '
        'btnGenerateAll
        '
        Me.btnGenerateAll.Location = New System.Drawing.Point(3, 330)
        Me.btnGenerateAll.Name = "btnGenerateAll"
        Me.btnGenerateAll.Size = New System.Drawing.Size(200, 23)
        Me.btnGenerateAll.TabIndex = 5
        Me.btnGenerateAll.Text = "Generate All Language Script"
        Me.btnGenerateAll.UseVisualStyleBackColor = True
        '
        'btnExpnd1stLevel
        '
        Me.btnExpnd1stLevel.Location = New System.Drawing.Point(6, 260)
        Me.btnExpnd1stLevel.Name = "btnExpnd1stLevel"
        Me.btnExpnd1stLevel.Size = New System.Drawing.Size(99, 41)
        Me.btnExpnd1stLevel.TabIndex = 3
        Me.btnExpnd1stLevel.Tag = ""
        Me.btnExpnd1stLevel.Text = " Expand/Collapse to 1st Level"
        Me.btnExpnd1stLevel.UseVisualStyleBackColor = True
        '
        'btnExpnd2ndLevel
        '
        Me.btnExpnd2ndLevel.Location = New System.Drawing.Point(107, 260)
        Me.btnExpnd2ndLevel.Name = "btnExpnd2ndLevel"
        Me.btnExpnd2ndLevel.Size = New System.Drawing.Size(99, 41)
        Me.btnExpnd2ndLevel.TabIndex = 4
        Me.btnExpnd2ndLevel.Tag = ""
        Me.btnExpnd2ndLevel.Text = " Expand/Collapse to 2nd Level"
        Me.btnExpnd2ndLevel.UseVisualStyleBackColor = True
        '
        'lstFormCategories
        '
        Me.lstFormCategories.AddWhichConfiguration = CType(9999, Utility.EnumProjectForms)
        Me.lstFormCategories.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstFormCategories.BackColor = System.Drawing.Color.Transparent
        Me.lstFormCategories.disableWhenChecked = False
        Me.lstFormCategories.HeadingLabelName = "lblFormCategories"
        Me.lstFormCategories.HeadingText = "Form Categories"
        Me.lstFormCategories.Location = New System.Drawing.Point(6, 60)
        Me.lstFormCategories.Name = "lstFormCategories"
        Me.lstFormCategories.ShopOwnerID = Nothing
        Me.lstFormCategories.ShowAddNewButton = False
        Me.lstFormCategories.ShowInverse = True
        Me.lstFormCategories.ShowMagnifierButton = False
        Me.lstFormCategories.ShowNoCheck = False
        Me.lstFormCategories.ShowResetAllButton = False
        Me.lstFormCategories.ShowSelectall = True
        Me.lstFormCategories.Size = New System.Drawing.Size(203, 181)
        Me.lstFormCategories.TabIndex = 2
        Me.lstFormCategories.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'TabGroupRights
        '
        Me.TabGroupRights.Controls.Add(Me.TabPgGroupRights)
        Me.TabGroupRights.Location = New System.Drawing.Point(2, 3)
        Me.TabGroupRights.Margin = New System.Windows.Forms.Padding(0)
        Me.TabGroupRights.Name = "TabGroupRights"
        Me.TabGroupRights.Padding = New System.Drawing.Point(0, 0)
        Me.TabGroupRights.SelectedIndex = 0
        Me.TabGroupRights.Size = New System.Drawing.Size(1028, 558)
        Me.TabGroupRights.TabIndex = 3
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = """Text Files""|*.txt|""Sql Files""|*.sql"
        Me.OpenFileDialog1.RestoreDirectory = True
        '
        'frmLanguageTranslater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabGroupRights)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmLanguageTranslater"
        Me.Text = "Language Translator"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgGroupRights.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabGroupRights.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lstFormCategories As Zenbevel.uiListControl
    Friend WithEvents cboFormGroups As System.Windows.Forms.ComboBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblFormGroups As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents TabPgGroupRights As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExpnd1stLevel As System.Windows.Forms.Button
    Friend WithEvents btnExpnd2ndLevel As System.Windows.Forms.Button
    Friend WithEvents TabGroupRights As System.Windows.Forms.TabControl
    Friend WithEvents btnGenerateAll As System.Windows.Forms.Button
    Friend WithEvents chkGenerate As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
