<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportTemplate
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
        Me.lblTemplateName = New System.Windows.Forms.Label()
        Me.txtTemplateName = New System.Windows.Forms.TextBox()
        Me.lblReportTitle = New System.Windows.Forms.Label()
        Me.txtReportTitle = New System.Windows.Forms.TextBox()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.grpFromDate = New System.Windows.Forms.GroupBox()
        Me.numFromDays = New System.Windows.Forms.NumericUpDown()
        Me.optFromRelative = New System.Windows.Forms.RadioButton()
        Me.optFromFixed = New System.Windows.Forms.RadioButton()
        Me.grpToDate = New System.Windows.Forms.GroupBox()
        Me.numToDays = New System.Windows.Forms.NumericUpDown()
        Me.optToRelative = New System.Windows.Forms.RadioButton()
        Me.optToFixed = New System.Windows.Forms.RadioButton()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.grpFromDate.SuspendLayout()
        CType(Me.numFromDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpToDate.SuspendLayout()
        CType(Me.numToDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTemplateName
        '
        Me.lblTemplateName.AutoSize = True
        Me.lblTemplateName.Location = New System.Drawing.Point(12, 15)
        Me.lblTemplateName.Name = "lblTemplateName"
        Me.lblTemplateName.Size = New System.Drawing.Size(82, 13)
        Me.lblTemplateName.TabIndex = 0
        Me.lblTemplateName.Text = "Template Name"
        '
        'txtTemplateName
        '
        Me.txtTemplateName.Location = New System.Drawing.Point(110, 12)
        Me.txtTemplateName.MaxLength = 100
        Me.txtTemplateName.Name = "txtTemplateName"
        Me.txtTemplateName.Size = New System.Drawing.Size(250, 20)
        Me.txtTemplateName.TabIndex = 1
        '
        'lblReportTitle
        '
        Me.lblReportTitle.AutoSize = True
        Me.lblReportTitle.Location = New System.Drawing.Point(12, 41)
        Me.lblReportTitle.Name = "lblReportTitle"
        Me.lblReportTitle.Size = New System.Drawing.Size(62, 13)
        Me.lblReportTitle.TabIndex = 2
        Me.lblReportTitle.Text = "Report Title"
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(110, 38)
        Me.txtReportTitle.MaxLength = 250
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(250, 20)
        Me.txtReportTitle.TabIndex = 3
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.Location = New System.Drawing.Point(110, 64)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(110, 17)
        Me.chkDefault.TabIndex = 4
        Me.chkDefault.Text = "Default Template"
        Me.chkDefault.UseVisualStyleBackColor = True
        '
        'grpFromDate
        '
        Me.grpFromDate.Controls.Add(Me.numFromDays)
        Me.grpFromDate.Controls.Add(Me.optFromRelative)
        Me.grpFromDate.Controls.Add(Me.optFromFixed)
        Me.grpFromDate.Location = New System.Drawing.Point(12, 90)
        Me.grpFromDate.Name = "grpFromDate"
        Me.grpFromDate.Size = New System.Drawing.Size(170, 75)
        Me.grpFromDate.TabIndex = 5
        Me.grpFromDate.TabStop = False
        Me.grpFromDate.Text = "From Date"
        '
        'optFromFixed
        '
        Me.optFromFixed.AutoSize = True
        Me.optFromFixed.Checked = True
        Me.optFromFixed.Location = New System.Drawing.Point(10, 20)
        Me.optFromFixed.Name = "optFromFixed"
        Me.optFromFixed.Size = New System.Drawing.Size(75, 17)
        Me.optFromFixed.TabIndex = 0
        Me.optFromFixed.TabStop = True
        Me.optFromFixed.Text = "Fixed date"
        Me.optFromFixed.UseVisualStyleBackColor = True
        '
        'optFromRelative
        '
        Me.optFromRelative.AutoSize = True
        Me.optFromRelative.Location = New System.Drawing.Point(10, 45)
        Me.optFromRelative.Name = "optFromRelative"
        Me.optFromRelative.Size = New System.Drawing.Size(85, 17)
        Me.optFromRelative.TabIndex = 1
        Me.optFromRelative.Text = "Days to today"
        Me.optFromRelative.UseVisualStyleBackColor = True
        '
        'numFromDays
        '
        Me.numFromDays.Location = New System.Drawing.Point(100, 44)
        Me.numFromDays.Maximum = New Decimal(New Integer() {36500, 0, 0, 0})
        Me.numFromDays.Minimum = New Decimal(New Integer() {36500, 0, 0, -2147483648})
        Me.numFromDays.Name = "numFromDays"
        Me.numFromDays.Size = New System.Drawing.Size(60, 20)
        Me.numFromDays.TabIndex = 2
        '
        'grpToDate
        '
        Me.grpToDate.Controls.Add(Me.numToDays)
        Me.grpToDate.Controls.Add(Me.optToRelative)
        Me.grpToDate.Controls.Add(Me.optToFixed)
        Me.grpToDate.Location = New System.Drawing.Point(190, 90)
        Me.grpToDate.Name = "grpToDate"
        Me.grpToDate.Size = New System.Drawing.Size(170, 75)
        Me.grpToDate.TabIndex = 6
        Me.grpToDate.TabStop = False
        Me.grpToDate.Text = "To Date"
        '
        'optToFixed
        '
        Me.optToFixed.AutoSize = True
        Me.optToFixed.Checked = True
        Me.optToFixed.Location = New System.Drawing.Point(10, 20)
        Me.optToFixed.Name = "optToFixed"
        Me.optToFixed.Size = New System.Drawing.Size(75, 17)
        Me.optToFixed.TabIndex = 0
        Me.optToFixed.TabStop = True
        Me.optToFixed.Text = "Fixed date"
        Me.optToFixed.UseVisualStyleBackColor = True
        '
        'optToRelative
        '
        Me.optToRelative.AutoSize = True
        Me.optToRelative.Location = New System.Drawing.Point(10, 45)
        Me.optToRelative.Name = "optToRelative"
        Me.optToRelative.Size = New System.Drawing.Size(85, 17)
        Me.optToRelative.TabIndex = 1
        Me.optToRelative.Text = "Days to today"
        Me.optToRelative.UseVisualStyleBackColor = True
        '
        'numToDays
        '
        Me.numToDays.Location = New System.Drawing.Point(100, 44)
        Me.numToDays.Maximum = New Decimal(New Integer() {36500, 0, 0, 0})
        Me.numToDays.Minimum = New Decimal(New Integer() {36500, 0, 0, -2147483648})
        Me.numToDays.Name = "numToDays"
        Me.numToDays.Size = New System.Drawing.Size(60, 20)
        Me.numToDays.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 178)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 25)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save New"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(99, 178)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(80, 25)
        Me.btnUpdate.TabIndex = 8
        Me.btnUpdate.Text = "&Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(186, 178)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 25)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(280, 178)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 25)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmReportTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(374, 215)
        Me.Controls.Add(Me.lblTemplateName)
        Me.Controls.Add(Me.txtTemplateName)
        Me.Controls.Add(Me.lblReportTitle)
        Me.Controls.Add(Me.txtReportTitle)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.grpFromDate)
        Me.Controls.Add(Me.grpToDate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportTemplate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Template"
        Me.grpFromDate.ResumeLayout(False)
        Me.grpFromDate.PerformLayout()
        CType(Me.numFromDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpToDate.ResumeLayout(False)
        Me.grpToDate.PerformLayout()
        CType(Me.numToDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTemplateName As System.Windows.Forms.Label
    Friend WithEvents txtTemplateName As System.Windows.Forms.TextBox
    Friend WithEvents lblReportTitle As System.Windows.Forms.Label
    Friend WithEvents txtReportTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents grpFromDate As System.Windows.Forms.GroupBox
    Friend WithEvents numFromDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents optFromRelative As System.Windows.Forms.RadioButton
    Friend WithEvents optFromFixed As System.Windows.Forms.RadioButton
    Friend WithEvents grpToDate As System.Windows.Forms.GroupBox
    Friend WithEvents numToDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents optToRelative As System.Windows.Forms.RadioButton
    Friend WithEvents optToFixed As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
