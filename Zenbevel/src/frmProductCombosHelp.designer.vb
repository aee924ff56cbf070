<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductCombosHelp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents grdHelp As Janus.Windows.GridEX.GridEX
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim grdHelp_Layout_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.grdHelp = New Janus.Windows.GridEX.GridEX
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(420, 290)
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.grdHelp)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(412, 264)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Category Help"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(4, 11)
        Me.txtTitle.MaxLength = 9
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(403, 20)
        Me.txtTitle.TabIndex = 1
        '
        'grdHelp
        '
        Me.grdHelp.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdHelp.AlternatingColors = True
        grdHelp_Layout_0.LayoutString = "<GridEXLayoutData><RootTable><GridLineStyle>Solid</GridLineStyle><GroupCondition" & _
            " ID="""" /></RootTable></GridEXLayoutData>"
        Me.grdHelp.DesignTimeLayout = grdHelp_Layout_0
        Me.grdHelp.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdHelp.EmptyRows = True
        Me.grdHelp.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHelp.GroupByBoxVisible = False
        Me.grdHelp.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdHelp.Location = New System.Drawing.Point(4, 37)
        Me.grdHelp.Name = "grdHelp"
        Me.grdHelp.RecordNavigator = True
        Me.grdHelp.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.grdHelp.Size = New System.Drawing.Size(408, 228)
        Me.grdHelp.TabIndex = 2
        Me.grdHelp.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.grdHelp.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'frmProductCombosHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 290)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductCombosHelp"
        Me.Text = "Product Combos Help"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
