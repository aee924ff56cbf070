<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlAddSupplier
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uiCtrlAddSupplier))
        Me.btnAddSupplier = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnAddSupplier
        '
        Me.btnAddSupplier.BackgroundImage = CType(resources.GetObject("btnAddSupplier.BackgroundImage"), System.Drawing.Image)
        Me.btnAddSupplier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddSupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSupplier.ImageKey = "Help.ico"
        Me.btnAddSupplier.Location = New System.Drawing.Point(0, 0)
        Me.btnAddSupplier.Name = "btnAddSupplier"
        Me.btnAddSupplier.Size = New System.Drawing.Size(20, 20)
        Me.btnAddSupplier.TabIndex = 13
        Me.btnAddSupplier.TabStop = False
        Me.btnAddSupplier.Tag = "HideText"
        Me.btnAddSupplier.Text = " F"
        Me.btnAddSupplier.UseVisualStyleBackColor = True
        '
        'uiCtrlAddSupplier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnAddSupplier)
        Me.Name = "uiCtrlAddSupplier"
        Me.Size = New System.Drawing.Size(20, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAddSupplier As System.Windows.Forms.Button

End Class
