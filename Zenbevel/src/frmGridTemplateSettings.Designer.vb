<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridTemplateSettings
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
        Me.optSave = New System.Windows.Forms.RadioButton
        Me.optClearAll = New System.Windows.Forms.RadioButton
        Me.optDeleteSpecific = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chk = New System.Windows.Forms.CheckBox
        Me.lstColumns = New System.Windows.Forms.CheckedListBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'optSave
        '
        Me.optSave.AutoSize = True
        Me.optSave.Checked = True
        Me.optSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSave.Location = New System.Drawing.Point(12, 12)
        Me.optSave.Name = "optSave"
        Me.optSave.Size = New System.Drawing.Size(54, 17)
        Me.optSave.TabIndex = 2
        Me.optSave.TabStop = True
        Me.optSave.Text = "Save"
        Me.optSave.UseVisualStyleBackColor = True
        '
        'optClearAll
        '
        Me.optClearAll.AutoSize = True
        Me.optClearAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClearAll.Location = New System.Drawing.Point(12, 35)
        Me.optClearAll.Name = "optClearAll"
        Me.optClearAll.Size = New System.Drawing.Size(137, 17)
        Me.optClearAll.TabIndex = 3
        Me.optClearAll.TabStop = True
        Me.optClearAll.Text = "Clear All Templates"
        Me.optClearAll.UseVisualStyleBackColor = True
        '
        'optDeleteSpecific
        '
        Me.optDeleteSpecific.AutoSize = True
        Me.optDeleteSpecific.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDeleteSpecific.Location = New System.Drawing.Point(12, 58)
        Me.optDeleteSpecific.Name = "optDeleteSpecific"
        Me.optDeleteSpecific.Size = New System.Drawing.Size(110, 17)
        Me.optDeleteSpecific.TabIndex = 4
        Me.optDeleteSpecific.TabStop = True
        Me.optDeleteSpecific.Text = "Delete Specific"
        Me.optDeleteSpecific.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.chk)
        Me.Panel1.Controls.Add(Me.lstColumns)
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(155, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(199, 305)
        Me.Panel1.TabIndex = 5
        '
        'chk
        '
        Me.chk.AutoSize = True
        Me.chk.Location = New System.Drawing.Point(13, 4)
        Me.chk.Name = "chk"
        Me.chk.Size = New System.Drawing.Size(118, 17)
        Me.chk.TabIndex = 6
        Me.chk.Text = "Check/UnCheck"
        Me.chk.UseVisualStyleBackColor = True
        '
        'lstColumns
        '
        Me.lstColumns.CheckOnClick = True
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.Location = New System.Drawing.Point(11, 25)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(174, 260)
        Me.lstColumns.TabIndex = 5
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(12, 81)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(137, 26)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'frmGridTemplateSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(155, 113)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.optDeleteSpecific)
        Me.Controls.Add(Me.optClearAll)
        Me.Controls.Add(Me.optSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGridTemplateSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grid Template Settings"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optSave As System.Windows.Forms.RadioButton
    Friend WithEvents optClearAll As System.Windows.Forms.RadioButton
    Friend WithEvents optDeleteSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chk As System.Windows.Forms.CheckBox
    Friend WithEvents lstColumns As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
End Class
