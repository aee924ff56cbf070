<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlGridBar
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
        Me.txtGridTitle = New System.Windows.Forms.TextBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnCSV = New System.Windows.Forms.Button()
        Me.btnFormat = New System.Windows.Forms.Button()
        Me.btnLayout = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtGridTitle
        '
        Me.txtGridTitle.BackColor = System.Drawing.SystemColors.Control
        Me.txtGridTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtGridTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGridTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGridTitle.Location = New System.Drawing.Point(0, 0)
        Me.txtGridTitle.Name = "txtGridTitle"
        Me.txtGridTitle.ReadOnly = True
        Me.txtGridTitle.Size = New System.Drawing.Size(600, 15)
        Me.txtGridTitle.TabIndex = 0
        Me.txtGridTitle.TabStop = False
        '
        'btnLayout
        '
        Me.btnLayout.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnLayout.Location = New System.Drawing.Point(600, 0)
        Me.btnLayout.Name = "btnLayout"
        Me.btnLayout.Size = New System.Drawing.Size(60, 25)
        Me.btnLayout.TabIndex = 1
        Me.btnLayout.Text = "Layout"
        Me.btnLayout.UseVisualStyleBackColor = True
        '
        'btnFormat
        '
        Me.btnFormat.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFormat.Location = New System.Drawing.Point(660, 0)
        Me.btnFormat.Name = "btnFormat"
        Me.btnFormat.Size = New System.Drawing.Size(60, 25)
        Me.btnFormat.TabIndex = 2
        Me.btnFormat.Text = "Format"
        Me.btnFormat.UseVisualStyleBackColor = True
        '
        'btnCSV
        '
        Me.btnCSV.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCSV.Location = New System.Drawing.Point(720, 0)
        Me.btnCSV.Name = "btnCSV"
        Me.btnCSV.Size = New System.Drawing.Size(60, 25)
        Me.btnCSV.TabIndex = 3
        Me.btnCSV.Text = "CSV"
        Me.btnCSV.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExport.Location = New System.Drawing.Point(780, 0)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(60, 25)
        Me.btnExport.TabIndex = 4
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPrint.Location = New System.Drawing.Point(840, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(60, 25)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'uiCtrlGridBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtGridTitle)
        Me.Controls.Add(Me.btnLayout)
        Me.Controls.Add(Me.btnFormat)
        Me.Controls.Add(Me.btnCSV)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnPrint)
        Me.Name = "uiCtrlGridBar"
        Me.Size = New System.Drawing.Size(900, 25)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGridTitle As System.Windows.Forms.TextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnCSV As System.Windows.Forms.Button
    Friend WithEvents btnFormat As System.Windows.Forms.Button
    Friend WithEvents btnLayout As System.Windows.Forms.Button

End Class
