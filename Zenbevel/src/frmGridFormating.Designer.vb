<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridFormating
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
        Me.optTop = New System.Windows.Forms.RadioButton
        Me.optBottom = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtGreaterThan = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLessThan = New System.Windows.Forms.TextBox
        Me.txtTopValue = New System.Windows.Forms.TextBox
        Me.txtBottomValue = New System.Windows.Forms.TextBox
        Me.Clr = New System.Windows.Forms.ColorDialog
        Me.cmdColor = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnApply = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'optTop
        '
        Me.optTop.AutoSize = True
        Me.optTop.Location = New System.Drawing.Point(18, 12)
        Me.optTop.Name = "optTop"
        Me.optTop.Size = New System.Drawing.Size(44, 17)
        Me.optTop.TabIndex = 0
        Me.optTop.TabStop = True
        Me.optTop.Text = "Top"
        Me.optTop.UseVisualStyleBackColor = True
        '
        'optBottom
        '
        Me.optBottom.AutoSize = True
        Me.optBottom.Location = New System.Drawing.Point(18, 36)
        Me.optBottom.Name = "optBottom"
        Me.optBottom.Size = New System.Drawing.Size(58, 17)
        Me.optBottom.TabIndex = 1
        Me.optBottom.TabStop = True
        Me.optBottom.Text = "Bottom"
        Me.optBottom.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = ">="
        Me.Label1.Visible = False
        '
        'txtGreaterThan
        '
        Me.txtGreaterThan.Location = New System.Drawing.Point(41, 144)
        Me.txtGreaterThan.Name = "txtGreaterThan"
        Me.txtGreaterThan.Size = New System.Drawing.Size(71, 20)
        Me.txtGreaterThan.TabIndex = 3
        Me.txtGreaterThan.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(153, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "<="
        Me.Label2.Visible = False
        '
        'txtLessThan
        '
        Me.txtLessThan.Location = New System.Drawing.Point(190, 147)
        Me.txtLessThan.Name = "txtLessThan"
        Me.txtLessThan.Size = New System.Drawing.Size(71, 20)
        Me.txtLessThan.TabIndex = 5
        Me.txtLessThan.Visible = False
        '
        'txtTopValue
        '
        Me.txtTopValue.Location = New System.Drawing.Point(90, 24)
        Me.txtTopValue.Name = "txtTopValue"
        Me.txtTopValue.Size = New System.Drawing.Size(71, 20)
        Me.txtTopValue.TabIndex = 6
        '
        'txtBottomValue
        '
        Me.txtBottomValue.Location = New System.Drawing.Point(94, 140)
        Me.txtBottomValue.Name = "txtBottomValue"
        Me.txtBottomValue.Size = New System.Drawing.Size(71, 20)
        Me.txtBottomValue.TabIndex = 7
        Me.txtBottomValue.Visible = False
        '
        'cmdColor
        '
        Me.cmdColor.Location = New System.Drawing.Point(90, 59)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(75, 23)
        Me.cmdColor.TabIndex = 8
        Me.cmdColor.Text = "Select Color"
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(141, 97)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Aquamarine
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(171, 61)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(34, 20)
        Me.TextBox1.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(211, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Default Color"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(58, 97)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 12
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'frmGridFormating
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 150)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cmdColor)
        Me.Controls.Add(Me.txtBottomValue)
        Me.Controls.Add(Me.txtTopValue)
        Me.Controls.Add(Me.txtLessThan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtGreaterThan)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.optBottom)
        Me.Controls.Add(Me.optTop)
        Me.MaximizeBox = False
        Me.Name = "frmGridFormating"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Highlight Data in Grid"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optTop As System.Windows.Forms.RadioButton
    Friend WithEvents optBottom As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtGreaterThan As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLessThan As System.Windows.Forms.TextBox
    Friend WithEvents txtTopValue As System.Windows.Forms.TextBox
    Friend WithEvents txtBottomValue As System.Windows.Forms.TextBox
    Friend WithEvents Clr As System.Windows.Forms.ColorDialog
    Friend WithEvents cmdColor As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
End Class
