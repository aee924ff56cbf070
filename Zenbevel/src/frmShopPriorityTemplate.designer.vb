<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShopPriorityTemplate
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
        Me.TabShopPriorityTemplate = New System.Windows.Forms.TabControl()
        Me.TabPgShopPriorityTemplate = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.grpBoxPriorityTemplate = New System.Windows.Forms.GroupBox()
        Me.grpBoxTemplateOptions = New System.Windows.Forms.GroupBox()
        Me.btnAuto = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.cboExistingTemplates = New System.Windows.Forms.ComboBox()
        Me.lblExistingTemplates = New System.Windows.Forms.Label()
        Me.txtTemplateName = New System.Windows.Forms.TextBox()
        Me.lblTemplateName = New System.Windows.Forms.Label()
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
        Me.TabShopPriorityTemplate.SuspendLayout()
        Me.TabPgShopPriorityTemplate.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxPriorityTemplate.SuspendLayout()
        Me.grpBoxTemplateOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabShopPriorityTemplate
        '
        Me.TabShopPriorityTemplate.Controls.Add(Me.TabPgShopPriorityTemplate)
        Me.TabShopPriorityTemplate.Location = New System.Drawing.Point(0, 0)
        Me.TabShopPriorityTemplate.Margin = New System.Windows.Forms.Padding(0)
        Me.TabShopPriorityTemplate.Name = "TabShopPriorityTemplate"
        Me.TabShopPriorityTemplate.Padding = New System.Drawing.Point(0, 0)
        Me.TabShopPriorityTemplate.SelectedIndex = 0
        Me.TabShopPriorityTemplate.Size = New System.Drawing.Size(1028, 556)
        Me.TabShopPriorityTemplate.TabIndex = 6
        '
        'TabPgShopPriorityTemplate
        '
        Me.TabPgShopPriorityTemplate.Controls.Add(Me.GroupBox2)
        Me.TabPgShopPriorityTemplate.Controls.Add(Me.grpBoxPriorityTemplate)
        Me.TabPgShopPriorityTemplate.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopPriorityTemplate.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgShopPriorityTemplate.Name = "TabPgShopPriorityTemplate"
        Me.TabPgShopPriorityTemplate.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgShopPriorityTemplate.TabIndex = 0
        Me.TabPgShopPriorityTemplate.Text = "Shop Priority Template"
        Me.TabPgShopPriorityTemplate.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 95)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 432)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 389)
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
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'grpBoxPriorityTemplate
        '
        Me.grpBoxPriorityTemplate.Controls.Add(Me.grpBoxTemplateOptions)
        Me.grpBoxPriorityTemplate.Controls.Add(Me.cboExistingTemplates)
        Me.grpBoxPriorityTemplate.Controls.Add(Me.lblExistingTemplates)
        Me.grpBoxPriorityTemplate.Controls.Add(Me.txtTemplateName)
        Me.grpBoxPriorityTemplate.Controls.Add(Me.lblTemplateName)
        Me.grpBoxPriorityTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBoxPriorityTemplate.Location = New System.Drawing.Point(9, 6)
        Me.grpBoxPriorityTemplate.Name = "grpBoxPriorityTemplate"
        Me.grpBoxPriorityTemplate.Size = New System.Drawing.Size(996, 83)
        Me.grpBoxPriorityTemplate.TabIndex = 1
        Me.grpBoxPriorityTemplate.TabStop = False
        '
        'grpBoxTemplateOptions
        '
        Me.grpBoxTemplateOptions.Controls.Add(Me.btnAuto)
        Me.grpBoxTemplateOptions.Controls.Add(Me.btnReset)
        Me.grpBoxTemplateOptions.Controls.Add(Me.btnUndo)
        Me.grpBoxTemplateOptions.Location = New System.Drawing.Point(336, 19)
        Me.grpBoxTemplateOptions.Name = "grpBoxTemplateOptions"
        Me.grpBoxTemplateOptions.Size = New System.Drawing.Size(315, 44)
        Me.grpBoxTemplateOptions.TabIndex = 10
        Me.grpBoxTemplateOptions.TabStop = False
        Me.grpBoxTemplateOptions.Text = "Priority Options"
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(212, 15)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(75, 23)
        Me.btnAuto.TabIndex = 2
        Me.btnAuto.Text = "Auto"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(119, 15)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 1
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnUndo
        '
        Me.btnUndo.Location = New System.Drawing.Point(26, 15)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(75, 23)
        Me.btnUndo.TabIndex = 0
        Me.btnUndo.Text = "Undo"
        Me.btnUndo.UseVisualStyleBackColor = True
        '
        'cboExistingTemplates
        '
        Me.cboExistingTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExistingTemplates.FormattingEnabled = True
        Me.cboExistingTemplates.Location = New System.Drawing.Point(114, 18)
        Me.cboExistingTemplates.Name = "cboExistingTemplates"
        Me.cboExistingTemplates.Size = New System.Drawing.Size(212, 21)
        Me.cboExistingTemplates.TabIndex = 1
        '
        'lblExistingTemplates
        '
        Me.lblExistingTemplates.Location = New System.Drawing.Point(8, 21)
        Me.lblExistingTemplates.Name = "lblExistingTemplates"
        Me.lblExistingTemplates.Size = New System.Drawing.Size(100, 15)
        Me.lblExistingTemplates.TabIndex = 9
        Me.lblExistingTemplates.Text = "Existing Templates"
        '
        'txtTemplateName
        '
        Me.txtTemplateName.Location = New System.Drawing.Point(114, 47)
        Me.txtTemplateName.MaxLength = 50
        Me.txtTemplateName.Name = "txtTemplateName"
        Me.txtTemplateName.Size = New System.Drawing.Size(212, 20)
        Me.txtTemplateName.TabIndex = 2
        Me.txtTemplateName.Tag = "IsRequired"
        '
        'lblTemplateName
        '
        Me.lblTemplateName.Location = New System.Drawing.Point(8, 50)
        Me.lblTemplateName.Name = "lblTemplateName"
        Me.lblTemplateName.Size = New System.Drawing.Size(100, 15)
        Me.lblTemplateName.TabIndex = 0
        Me.lblTemplateName.Text = "Template Name"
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
        Me.Panel1.TabIndex = 7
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
        'frmShopPriorityTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabShopPriorityTemplate)
        Me.KeyPreview = True
        Me.Name = "frmShopPriorityTemplate"
        Me.Text = "Shop Priority Template"
        Me.TabShopPriorityTemplate.ResumeLayout(False)
        Me.TabPgShopPriorityTemplate.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxPriorityTemplate.ResumeLayout(False)
        Me.grpBoxPriorityTemplate.PerformLayout()
        Me.grpBoxTemplateOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabShopPriorityTemplate As System.Windows.Forms.TabControl
    Friend WithEvents TabPgShopPriorityTemplate As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents grpBoxPriorityTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents cboExistingTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents lblExistingTemplates As System.Windows.Forms.Label
    Friend WithEvents txtTemplateName As System.Windows.Forms.TextBox
    Friend WithEvents lblTemplateName As System.Windows.Forms.Label
    Friend WithEvents grpBoxTemplateOptions As System.Windows.Forms.GroupBox
    Friend WithEvents btnAuto As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnUndo As System.Windows.Forms.Button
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
End Class
