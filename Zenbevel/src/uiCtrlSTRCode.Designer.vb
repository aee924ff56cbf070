<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlSTRCode
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtSTRCode = New System.Windows.Forms.TextBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtSTRCode
        '
        Me.txtSTRCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTRCode.Location = New System.Drawing.Point(0, 0)
        Me.txtSTRCode.MaxLength = 50
        Me.txtSTRCode.Name = "txtSTRCode"
        Me.txtSTRCode.Size = New System.Drawing.Size(126, 20)
        Me.txtSTRCode.TabIndex = 0
        '
        'btnHelp
        '
        Me.btnHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHelp.Location = New System.Drawing.Point(126, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(24, 20)
        Me.btnHelp.TabIndex = 1
        Me.btnHelp.TabStop = False
        Me.btnHelp.Text = "..."
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'uiCtrlSTRCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtSTRCode)
        Me.Controls.Add(Me.btnHelp)
        Me.Name = "uiCtrlSTRCode"
        Me.Size = New System.Drawing.Size(150, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSTRCode As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button

End Class
