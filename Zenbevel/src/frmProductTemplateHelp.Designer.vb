<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductTemplateHelp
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
        Me.grdTemplates = New Janus.Windows.GridEX.GridEX
        CType(Me.grdTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdTemplates
        '
        Me.grdTemplates.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTemplates.AlternatingColors = True
        Me.grdTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTemplates.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdTemplates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTemplates.GroupByBoxVisible = False
        Me.grdTemplates.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdTemplates.Location = New System.Drawing.Point(8, 8)
        Me.grdTemplates.Name = "grdTemplates"
        Me.grdTemplates.RecordNavigator = True
        Me.grdTemplates.Size = New System.Drawing.Size(420, 280)
        Me.grdTemplates.TabIndex = 0
        '
        'frmProductTemplateHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 296)
        Me.Controls.Add(Me.grdTemplates)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductTemplateHelp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Code Templates"
        CType(Me.grdTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTemplates As Janus.Windows.GridEX.GridEX
End Class
