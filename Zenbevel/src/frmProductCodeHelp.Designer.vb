<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductCodeHelp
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
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.txtProductCode = New System.Windows.Forms.TextBox
        Me.lblProductName = New System.Windows.Forms.Label
        Me.txtProductName = New System.Windows.Forms.TextBox
        Me.lblQty = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.grdProducts = New Janus.Windows.GridEX.GridEX
        CType(Me.grdProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(8, 12)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(80, 15)
        Me.lblProductCode.TabIndex = 0
        Me.lblProductCode.Text = "Product Code"
        '
        'txtProductCode
        '
        Me.txtProductCode.Location = New System.Drawing.Point(90, 9)
        Me.txtProductCode.MaxLength = 50
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.Size = New System.Drawing.Size(150, 20)
        Me.txtProductCode.TabIndex = 1
        '
        'lblProductName
        '
        Me.lblProductName.Location = New System.Drawing.Point(252, 12)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(80, 15)
        Me.lblProductName.TabIndex = 2
        Me.lblProductName.Text = "Product Name"
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(334, 9)
        Me.txtProductName.MaxLength = 100
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(250, 20)
        Me.txtProductName.TabIndex = 3
        '
        'lblQty
        '
        Me.lblQty.Location = New System.Drawing.Point(596, 12)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(30, 15)
        Me.lblQty.TabIndex = 4
        Me.lblQty.Text = "Qty"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(628, 9)
        Me.txtQty.MaxLength = 10
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(80, 20)
        Me.txtQty.TabIndex = 5
        Me.txtQty.Text = "1"
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grdProducts
        '
        Me.grdProducts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdProducts.AlternatingColors = True
        Me.grdProducts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdProducts.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdProducts.GroupByBoxVisible = False
        Me.grdProducts.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdProducts.Location = New System.Drawing.Point(8, 36)
        Me.grdProducts.Name = "grdProducts"
        Me.grdProducts.RecordNavigator = True
        Me.grdProducts.Size = New System.Drawing.Size(770, 420)
        Me.grdProducts.TabIndex = 6
        '
        'frmProductCodeHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 464)
        Me.Controls.Add(Me.lblProductCode)
        Me.Controls.Add(Me.txtProductCode)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.lblQty)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.grdProducts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductCodeHelp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Help"
        CType(Me.grdProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents txtProductName As System.Windows.Forms.TextBox
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents grdProducts As Janus.Windows.GridEX.GridEX
End Class
