<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceHelp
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkAfterClosing = New System.Windows.Forms.CheckBox
        Me.grdHelp = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAfterClosing)
        Me.GroupBox1.Controls.Add(Me.grdHelp)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(401, 280)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkAfterClosing
        '
        Me.chkAfterClosing.AutoSize = True
        Me.chkAfterClosing.Checked = True
        Me.chkAfterClosing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAfterClosing.Location = New System.Drawing.Point(15, -1)
        Me.chkAfterClosing.Name = "chkAfterClosing"
        Me.chkAfterClosing.Size = New System.Drawing.Size(183, 17)
        Me.chkAfterClosing.TabIndex = 7
        Me.chkAfterClosing.Text = "Display Invoice After Last Closing"
        Me.chkAfterClosing.UseVisualStyleBackColor = True
        '
        'grdHelp
        '
        Me.grdHelp.AllowCardSizing = False
        Me.grdHelp.AllowColumnDrag = False
        Me.grdHelp.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdHelp.AlternatingColors = True
        Me.grdHelp.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdHelp.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdHelp.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdHelp.GroupByBoxVisible = False
        Me.grdHelp.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdHelp.Location = New System.Drawing.Point(6, 18)
        Me.grdHelp.Name = "grdHelp"
        Me.grdHelp.RecordNavigator = True
        Me.grdHelp.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdHelp.Size = New System.Drawing.Size(389, 256)
        Me.grdHelp.TabIndex = 6
        Me.grdHelp.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'frmInvoiceHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(415, 290)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInvoiceHelp"
        Me.Text = "Invoice Help"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdHelp As Janus.Windows.GridEX.GridEX
    Friend WithEvents chkAfterClosing As System.Windows.Forms.CheckBox
End Class
