<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKIOSK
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKIOSK))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtProductName = New System.Windows.Forms.TextBox
        Me.txtCombination = New System.Windows.Forms.TextBox
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.tmrClear = New System.Windows.Forms.Timer(Me.components)
        Me.txtSize = New System.Windows.Forms.TextBox
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.lblProductName = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.lblCombination = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Palatino Linotype", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblTitle.Location = New System.Drawing.Point(119, 77)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(78, 28)
        Me.lblTitle.TabIndex = 14
        Me.lblTitle.Text = "Label1"
        '
        'txtProductName
        '
        Me.txtProductName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductName.Location = New System.Drawing.Point(456, 302)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(266, 29)
        Me.txtProductName.TabIndex = 15
        Me.txtProductName.Tag = "ReadOnly"
        '
        'txtCombination
        '
        Me.txtCombination.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtCombination.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCombination.Location = New System.Drawing.Point(456, 386)
        Me.txtCombination.Name = "txtCombination"
        Me.txtCombination.Size = New System.Drawing.Size(266, 29)
        Me.txtCombination.TabIndex = 17
        Me.txtCombination.Tag = "ReadOnly"
        '
        'txtPrice
        '
        Me.txtPrice.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrice.Location = New System.Drawing.Point(456, 429)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(266, 29)
        Me.txtPrice.TabIndex = 19
        Me.txtPrice.Tag = "ReadOnly"
        '
        'tmrClear
        '
        Me.tmrClear.Enabled = True
        Me.tmrClear.Interval = 10000
        '
        'txtSize
        '
        Me.txtSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSize.Location = New System.Drawing.Point(456, 345)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(266, 29)
        Me.txtSize.TabIndex = 16
        Me.txtSize.Tag = "ReadOnly"
        '
        'lblProductCode
        '
        Me.lblProductCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblProductCode.AutoSize = True
        Me.lblProductCode.BackColor = System.Drawing.Color.Transparent
        Me.lblProductCode.Font = New System.Drawing.Font("Palatino Linotype", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductCode.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblProductCode.Location = New System.Drawing.Point(292, 259)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(145, 28)
        Me.lblProductCode.TabIndex = 21
        Me.lblProductCode.Text = "Product Code"
        '
        'lblProductName
        '
        Me.lblProductName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblProductName.AutoSize = True
        Me.lblProductName.BackColor = System.Drawing.Color.Transparent
        Me.lblProductName.Font = New System.Drawing.Font("Palatino Linotype", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblProductName.Location = New System.Drawing.Point(292, 302)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(153, 28)
        Me.lblProductName.TabIndex = 22
        Me.lblProductName.Text = "Product Name"
        '
        'lblSize
        '
        Me.lblSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSize.AutoSize = True
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.Font = New System.Drawing.Font("Palatino Linotype", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSize.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblSize.Location = New System.Drawing.Point(292, 345)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(54, 28)
        Me.lblSize.TabIndex = 23
        Me.lblSize.Text = "Size"
        '
        'lblCombination
        '
        Me.lblCombination.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCombination.AutoSize = True
        Me.lblCombination.BackColor = System.Drawing.Color.Transparent
        Me.lblCombination.Font = New System.Drawing.Font("Palatino Linotype", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombination.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblCombination.Location = New System.Drawing.Point(292, 386)
        Me.lblCombination.Name = "lblCombination"
        Me.lblCombination.Size = New System.Drawing.Size(143, 28)
        Me.lblCombination.TabIndex = 24
        Me.lblCombination.Text = "Combination"
        '
        'lblPrice
        '
        Me.lblPrice.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPrice.AutoSize = True
        Me.lblPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice.Font = New System.Drawing.Font("Palatino Linotype", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrice.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.lblPrice.Location = New System.Drawing.Point(292, 429)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(61, 28)
        Me.lblPrice.TabIndex = 25
        Me.lblPrice.Text = "Price"
        '
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UiCtrlProductCode1.ApplyLineItemFilter = False
        Me.UiCtrlProductCode1.ClearAfterSelection = True
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = CType(0, Long)
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = ""
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = True
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = CType(0, Long)
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(456, 263)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = CType(0, Long)
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ProductID = CType(0, Long)
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(266, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = CType(0, Long)
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.Stock = 0
        Me.UiCtrlProductCode1.TabIndex = 20
        Me.UiCtrlProductCode1.Tag = ""
        Me.UiCtrlProductCode1.VAT = 0
        '
        'frmKIOSK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblCombination)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.lblProductCode)
        Me.Controls.Add(Me.txtSize)
        Me.Controls.Add(Me.UiCtrlProductCode1)
        Me.Controls.Add(Me.txtPrice)
        Me.Controls.Add(Me.txtCombination)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtProductName)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKIOSK"
        Me.ShowInTaskbar = False
        Me.Text = "KIOSK"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtProductName As System.Windows.Forms.TextBox
    Friend WithEvents txtCombination As System.Windows.Forms.TextBox
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents UiCtrlProductCode1 As uiCtrlProductCode
    Friend WithEvents tmrClear As System.Windows.Forms.Timer
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblCombination As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label

End Class
