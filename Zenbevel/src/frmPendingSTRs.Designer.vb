<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPendingSTRs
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
        Me.TabPendingSTRs = New System.Windows.Forms.TabControl()
        Me.TabPgPendingSTRs = New System.Windows.Forms.TabPage()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.TabPendingSTRs.SuspendLayout()
        Me.TabPgPendingSTRs.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabPendingSTRs
        '
        Me.TabPendingSTRs.Controls.Add(Me.TabPgPendingSTRs)
        Me.TabPendingSTRs.Location = New System.Drawing.Point(0, 0)
        Me.TabPendingSTRs.Name = "TabPendingSTRs"
        Me.TabPendingSTRs.SelectedIndex = 0
        Me.TabPendingSTRs.Size = New System.Drawing.Size(431, 252)
        Me.TabPendingSTRs.TabIndex = 1
        '
        'TabPgPendingSTRs
        '
        Me.TabPgPendingSTRs.Controls.Add(Me.UiCtrlGridBar1)
        Me.TabPgPendingSTRs.Controls.Add(Me.btnExit)
        Me.TabPgPendingSTRs.Controls.Add(Me.grdAllRecords)
        Me.TabPgPendingSTRs.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPendingSTRs.Name = "TabPgPendingSTRs"
        Me.TabPgPendingSTRs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgPendingSTRs.Size = New System.Drawing.Size(423, 226)
        Me.TabPgPendingSTRs.TabIndex = 0
        Me.TabPgPendingSTRs.Text = "Pending STRs"
        Me.TabPgPendingSTRs.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(8, 5)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(405, 25)
        Me.UiCtrlGridBar1.TabIndex = 11
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.Location = New System.Drawing.Point(8, 36)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.Size = New System.Drawing.Size(405, 138)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(365, 176)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmPendingSTRs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(429, 253)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabPendingSTRs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmPendingSTRs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pending STRs"
        Me.TabPendingSTRs.ResumeLayout(False)
        Me.TabPgPendingSTRs.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPendingSTRs As System.Windows.Forms.TabControl
    Friend WithEvents TabPgPendingSTRs As System.Windows.Forms.TabPage
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
End Class
