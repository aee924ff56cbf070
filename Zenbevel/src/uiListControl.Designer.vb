<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiListControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlHeading = New System.Windows.Forms.Panel
        Me.lblHeading = New System.Windows.Forms.Label
        Me.uichkNot = New System.Windows.Forms.CheckBox
        Me.ListItem = New System.Windows.Forms.ListBox
        Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.btnInverse = New System.Windows.Forms.Button
        Me.btnMagnifier = New System.Windows.Forms.Button
        Me.btnResetAll = New System.Windows.Forms.Button
        Me.pnlHeading.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeading
        '
        Me.pnlHeading.Controls.Add(Me.lblHeading)
        Me.pnlHeading.Controls.Add(Me.uichkNot)
        Me.pnlHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeading.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeading.Name = "pnlHeading"
        Me.pnlHeading.Size = New System.Drawing.Size(200, 20)
        Me.pnlHeading.TabIndex = 0
        '
        'lblHeading
        '
        Me.lblHeading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeading.Location = New System.Drawing.Point(0, 0)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(155, 20)
        Me.lblHeading.TabIndex = 0
        Me.lblHeading.Text = "Heading"
        Me.lblHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uichkNot
        '
        Me.uichkNot.Dock = System.Windows.Forms.DockStyle.Right
        Me.uichkNot.Location = New System.Drawing.Point(155, 0)
        Me.uichkNot.Name = "uichkNot"
        Me.uichkNot.Size = New System.Drawing.Size(45, 20)
        Me.uichkNot.TabIndex = 1
        Me.uichkNot.Text = "Not"
        Me.uichkNot.UseVisualStyleBackColor = True
        Me.uichkNot.Visible = False
        '
        'ListItem
        '
        Me.ListItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListItem.FormattingEnabled = True
        Me.ListItem.IntegralHeight = False
        Me.ListItem.Location = New System.Drawing.Point(0, 20)
        Me.ListItem.Name = "ListItem"
        Me.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListItem.Size = New System.Drawing.Size(200, 150)
        Me.ListItem.TabIndex = 2
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnSelectAll)
        Me.pnlButtons.Controls.Add(Me.btnInverse)
        Me.pnlButtons.Controls.Add(Me.btnMagnifier)
        Me.pnlButtons.Controls.Add(Me.btnResetAll)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 170)
        Me.pnlButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(200, 26)
        Me.pnlButtons.TabIndex = 3
        Me.pnlButtons.WrapContents = False
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Margin = New System.Windows.Forms.Padding(0, 1, 2, 0)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(60, 24)
        Me.btnSelectAll.TabIndex = 0
        Me.btnSelectAll.Text = "All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnInverse
        '
        Me.btnInverse.Margin = New System.Windows.Forms.Padding(0, 1, 2, 0)
        Me.btnInverse.Name = "btnInverse"
        Me.btnInverse.Size = New System.Drawing.Size(60, 24)
        Me.btnInverse.TabIndex = 1
        Me.btnInverse.Text = "Inverse"
        Me.btnInverse.UseVisualStyleBackColor = True
        '
        'btnMagnifier
        '
        Me.btnMagnifier.Margin = New System.Windows.Forms.Padding(0, 1, 2, 0)
        Me.btnMagnifier.Name = "btnMagnifier"
        Me.btnMagnifier.Size = New System.Drawing.Size(30, 24)
        Me.btnMagnifier.TabIndex = 2
        Me.btnMagnifier.Text = "..."
        Me.btnMagnifier.UseVisualStyleBackColor = True
        Me.btnMagnifier.Visible = False
        '
        'btnResetAll
        '
        Me.btnResetAll.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btnResetAll.Name = "btnResetAll"
        Me.btnResetAll.Size = New System.Drawing.Size(45, 24)
        Me.btnResetAll.TabIndex = 3
        Me.btnResetAll.Text = "Reset"
        Me.btnResetAll.UseVisualStyleBackColor = True
        Me.btnResetAll.Visible = False
        '
        'uiListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListItem)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pnlHeading)
        Me.Name = "uiListControl"
        Me.Size = New System.Drawing.Size(200, 196)
        Me.pnlHeading.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeading As System.Windows.Forms.Panel
    Public WithEvents lblHeading As System.Windows.Forms.Label
    Public WithEvents uichkNot As System.Windows.Forms.CheckBox
    Public WithEvents ListItem As System.Windows.Forms.ListBox
    Friend WithEvents pnlButtons As System.Windows.Forms.FlowLayoutPanel
    Public WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnInverse As System.Windows.Forms.Button
    Friend WithEvents btnMagnifier As System.Windows.Forms.Button
    Friend WithEvents btnResetAll As System.Windows.Forms.Button

End Class
