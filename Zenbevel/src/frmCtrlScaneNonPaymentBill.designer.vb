<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCtrlScaneNonPaymentBill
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
        Me.txtBillRefNo = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtBillRefNo
        '
        Me.txtBillRefNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBillRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillRefNo.Location = New System.Drawing.Point(0, 0)
        Me.txtBillRefNo.MaxLength = 10
        Me.txtBillRefNo.Name = "txtBillRefNo"
        Me.txtBillRefNo.Size = New System.Drawing.Size(186, 30)
        Me.txtBillRefNo.TabIndex = 16
        Me.txtBillRefNo.Tag = ""
        Me.txtBillRefNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmCtrlScaneNonPaymentBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(186, 30)
        Me.Controls.Add(Me.txtBillRefNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCtrlScaneNonPaymentBill"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter Bill Ref#"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBillRefNo As System.Windows.Forms.TextBox
End Class
