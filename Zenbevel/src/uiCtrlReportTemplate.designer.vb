<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlReportTemplate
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uiCtrlReportTemplate))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnManageTemplate = New System.Windows.Forms.Button
        Me.cmbTemplate = New System.Windows.Forms.ComboBox
        Me.lblReportTemplate = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "helpSmall.ico")
        Me.ImageList1.Images.SetKeyName(1, "Help.ico")
        '
        'btnManageTemplate
        '
        Me.btnManageTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnManageTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnManageTemplate.ImageKey = "Help.ico"
        Me.btnManageTemplate.ImageList = Me.ImageList1
        Me.btnManageTemplate.Location = New System.Drawing.Point(283, 0)
        Me.btnManageTemplate.Name = "btnManageTemplate"
        Me.btnManageTemplate.Size = New System.Drawing.Size(20, 22)
        Me.btnManageTemplate.TabIndex = 17
        Me.btnManageTemplate.TabStop = False
        Me.btnManageTemplate.Tag = "HideText"
        Me.btnManageTemplate.Text = " Manage Template"
        Me.btnManageTemplate.UseVisualStyleBackColor = True
        '
        'cmbTemplate
        '
        Me.cmbTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.FormattingEnabled = True
        Me.cmbTemplate.Location = New System.Drawing.Point(95, 0)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(188, 21)
        Me.cmbTemplate.TabIndex = 18
        '
        'lblReportTemplate
        '
        Me.lblReportTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReportTemplate.AutoSize = True
        Me.lblReportTemplate.Location = New System.Drawing.Point(3, 4)
        Me.lblReportTemplate.Name = "lblReportTemplate"
        Me.lblReportTemplate.Size = New System.Drawing.Size(91, 13)
        Me.lblReportTemplate.TabIndex = 19
        Me.lblReportTemplate.Text = "Report Templates"
        '
        'uiCtrlReportTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblReportTemplate)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.btnManageTemplate)
        Me.Name = "uiCtrlReportTemplate"
        Me.Size = New System.Drawing.Size(303, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnManageTemplate As System.Windows.Forms.Button
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportTemplate As System.Windows.Forms.Label

End Class
