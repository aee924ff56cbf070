<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountHelp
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtAccountCode = New System.Windows.Forms.TextBox
        Me.txtAccountTitle = New System.Windows.Forms.TextBox
        Me.grdHelp = New Janus.Windows.GridEX.GridEX
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAccountCode
        '
        Me.txtAccountCode.Location = New System.Drawing.Point(4, 8)
        Me.txtAccountCode.Name = "txtAccountCode"
        Me.txtAccountCode.Size = New System.Drawing.Size(120, 20)
        Me.txtAccountCode.TabIndex = 0
        '
        'txtAccountTitle
        '
        Me.txtAccountTitle.Location = New System.Drawing.Point(128, 8)
        Me.txtAccountTitle.Name = "txtAccountTitle"
        Me.txtAccountTitle.Size = New System.Drawing.Size(284, 20)
        Me.txtAccountTitle.TabIndex = 1
        '
        'grdHelp
        '
        Me.grdHelp.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdHelp.Location = New System.Drawing.Point(4, 34)
        Me.grdHelp.Name = "grdHelp"
        Me.grdHelp.Size = New System.Drawing.Size(408, 240)
        Me.grdHelp.TabIndex = 2
        '
        'frmAccountHelp
        '
        Me.ClientSize = New System.Drawing.Size(416, 278)
        Me.Controls.Add(Me.grdHelp)
        Me.Controls.Add(Me.txtAccountTitle)
        Me.Controls.Add(Me.txtAccountCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccountHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Account Help"
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAccountCode As System.Windows.Forms.TextBox
    Friend WithEvents txtAccountTitle As System.Windows.Forms.TextBox
    Friend WithEvents grdHelp As Janus.Windows.GridEX.GridEX
End Class
