<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddConfigValue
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
        Me.grpBoxAddConfigValue = New System.Windows.Forms.GroupBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.lblCode = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.grpBoxAddConfigValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpBoxAddConfigValue
        '
        Me.grpBoxAddConfigValue.Controls.Add(Me.btnExit)
        Me.grpBoxAddConfigValue.Controls.Add(Me.btnSave)
        Me.grpBoxAddConfigValue.Controls.Add(Me.lblCode)
        Me.grpBoxAddConfigValue.Controls.Add(Me.txtCode)
        Me.grpBoxAddConfigValue.Controls.Add(Me.txtName)
        Me.grpBoxAddConfigValue.Controls.Add(Me.lblName)
        Me.grpBoxAddConfigValue.Location = New System.Drawing.Point(5, 5)
        Me.grpBoxAddConfigValue.Name = "grpBoxAddConfigValue"
        Me.grpBoxAddConfigValue.Size = New System.Drawing.Size(334, 139)
        Me.grpBoxAddConfigValue.TabIndex = 0
        Me.grpBoxAddConfigValue.TabStop = False
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(278, 85)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Tag = "Hide Text"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(224, 85)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Tag = "Hide Text"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 62)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(100, 15)
        Me.lblCode.TabIndex = 10
        Me.lblCode.Text = "Code"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(114, 59)
        Me.txtCode.MaxLength = 50
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(212, 20)
        Me.txtCode.TabIndex = 9
        Me.txtCode.Tag = "IsRequired"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(114, 31)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(212, 20)
        Me.txtName.TabIndex = 8
        Me.txtName.Tag = "IsRequired"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 34)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 15)
        Me.lblName.TabIndex = 7
        Me.lblName.Text = "Name"
        '
        'frmAddConfigValue
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(345, 148)
        Me.Controls.Add(Me.grpBoxAddConfigValue)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddConfigValue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.grpBoxAddConfigValue.ResumeLayout(False)
        Me.grpBoxAddConfigValue.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBoxAddConfigValue As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button

End Class
