<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesigner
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
        Me.components = New System.ComponentModel.Container()
        Me.PnlLabel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nuWidth = New System.Windows.Forms.NumericUpDown()
        Me.nuHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TrackBar = New System.Windows.Forms.TrackBar()
        Me.pnlDrawBox = New System.Windows.Forms.Panel()
        Me.numPnlHeight = New System.Windows.Forms.NumericUpDown()
        Me.numpnlWidth = New System.Windows.Forms.NumericUpDown()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.numPnlLocX = New System.Windows.Forms.NumericUpDown()
        Me.numPnlLocY = New System.Windows.Forms.NumericUpDown()
        Me.BtnResetAll = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BtnSetValue = New System.Windows.Forms.Button()
        CType(Me.nuWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPnlHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numpnlWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.numPnlLocX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPnlLocY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlLabel
        '
        Me.PnlLabel.AllowDrop = True
        Me.PnlLabel.BackColor = System.Drawing.SystemColors.Window
        Me.PnlLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PnlLabel.Location = New System.Drawing.Point(12, 90)
        Me.PnlLabel.Name = "PnlLabel"
        Me.PnlLabel.Size = New System.Drawing.Size(240, 134)
        Me.PnlLabel.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label Width"
        '
        'nuWidth
        '
        Me.nuWidth.Location = New System.Drawing.Point(12, 25)
        Me.nuWidth.Maximum = New Decimal(New Integer() {101, 0, 0, 0})
        Me.nuWidth.Name = "nuWidth"
        Me.nuWidth.Size = New System.Drawing.Size(61, 20)
        Me.nuWidth.TabIndex = 2
        Me.nuWidth.Value = New Decimal(New Integer() {66, 0, 0, 0})
        '
        'nuHeight
        '
        Me.nuHeight.Location = New System.Drawing.Point(79, 25)
        Me.nuHeight.Name = "nuHeight"
        Me.nuHeight.Size = New System.Drawing.Size(64, 20)
        Me.nuHeight.TabIndex = 3
        Me.nuHeight.Value = New Decimal(New Integer() {254, 0, 0, 65536})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(76, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Label Height"
        '
        'TrackBar
        '
        Me.TrackBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TrackBar.Location = New System.Drawing.Point(0, 316)
        Me.TrackBar.Maximum = 18
        Me.TrackBar.Minimum = 10
        Me.TrackBar.Name = "TrackBar"
        Me.TrackBar.Size = New System.Drawing.Size(377, 45)
        Me.TrackBar.TabIndex = 16
        Me.TrackBar.Value = 10
        '
        'pnlDrawBox
        '
        Me.pnlDrawBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDrawBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlDrawBox.Location = New System.Drawing.Point(12, 64)
        Me.pnlDrawBox.Name = "pnlDrawBox"
        Me.pnlDrawBox.Size = New System.Drawing.Size(66, 20)
        Me.pnlDrawBox.TabIndex = 10
        '
        'numPnlHeight
        '
        Me.numPnlHeight.Location = New System.Drawing.Point(261, 64)
        Me.numPnlHeight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numPnlHeight.Name = "numPnlHeight"
        Me.numPnlHeight.Size = New System.Drawing.Size(53, 20)
        Me.numPnlHeight.TabIndex = 13
        Me.numPnlHeight.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'numpnlWidth
        '
        Me.numpnlWidth.Location = New System.Drawing.Point(202, 64)
        Me.numpnlWidth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numpnlWidth.Name = "numpnlWidth"
        Me.numpnlWidth.Size = New System.Drawing.Size(53, 20)
        Me.numpnlWidth.TabIndex = 14
        Me.numpnlWidth.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(117, 26)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'numPnlLocX
        '
        Me.numPnlLocX.Location = New System.Drawing.Point(84, 64)
        Me.numPnlLocX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numPnlLocX.Name = "numPnlLocX"
        Me.numPnlLocX.Size = New System.Drawing.Size(53, 20)
        Me.numPnlLocX.TabIndex = 11
        Me.numPnlLocX.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'numPnlLocY
        '
        Me.numPnlLocY.Location = New System.Drawing.Point(143, 64)
        Me.numPnlLocY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numPnlLocY.Name = "numPnlLocY"
        Me.numPnlLocY.Size = New System.Drawing.Size(53, 20)
        Me.numPnlLocY.TabIndex = 12
        Me.numPnlLocY.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'BtnResetAll
        '
        Me.BtnResetAll.Location = New System.Drawing.Point(156, 24)
        Me.BtnResetAll.Name = "BtnResetAll"
        Me.BtnResetAll.Size = New System.Drawing.Size(75, 23)
        Me.BtnResetAll.TabIndex = 4
        Me.BtnResetAll.Text = "Reset All"
        Me.BtnResetAll.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Draw Box"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(199, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Box Width"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(258, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Box Height"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(81, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Box Loc X"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(140, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Box Loc Y"
        '
        'BtnSetValue
        '
        Me.BtnSetValue.Location = New System.Drawing.Point(242, 24)
        Me.BtnSetValue.Name = "BtnSetValue"
        Me.BtnSetValue.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetValue.TabIndex = 17
        Me.BtnSetValue.Text = "Set Value"
        Me.BtnSetValue.UseVisualStyleBackColor = True
        '
        'frmDesigner
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(377, 361)
        Me.Controls.Add(Me.BtnSetValue)
        Me.Controls.Add(Me.TrackBar)
        Me.Controls.Add(Me.BtnResetAll)
        Me.Controls.Add(Me.nuHeight)
        Me.Controls.Add(Me.numPnlLocY)
        Me.Controls.Add(Me.nuWidth)
        Me.Controls.Add(Me.numpnlWidth)
        Me.Controls.Add(Me.numPnlLocX)
        Me.Controls.Add(Me.PnlLabel)
        Me.Controls.Add(Me.pnlDrawBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.numPnlHeight)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Name = "frmDesigner"
        Me.Text = "Barcode Designer"
        CType(Me.nuWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPnlHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numpnlWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.numPnlLocX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPnlLocY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PnlLabel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nuWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents nuHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents pnlDrawBox As System.Windows.Forms.Panel
    Friend WithEvents numPnlHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents numpnlWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents numPnlLocX As System.Windows.Forms.NumericUpDown
    Friend WithEvents numPnlLocY As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnResetAll As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnSetValue As System.Windows.Forms.Button
End Class
