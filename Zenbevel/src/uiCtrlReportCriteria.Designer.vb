<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlReportCriteria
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uiCtrlReportCriteria))
        Me.tbProductAttributes = New System.Windows.Forms.TabControl()
        Me.TabPgBasic = New System.Windows.Forms.TabPage()
        Me.lstProductVar4 = New Zenbevel.uiListControl()
        Me.lstProductVar1 = New Zenbevel.uiListControl()
        Me.lstProductGroup = New Zenbevel.uiListControl()
        Me.lstCategory = New Zenbevel.uiListControl()
        Me.TabPgAdvance = New System.Windows.Forms.TabPage()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.btnAdvanceHelp = New System.Windows.Forms.Button()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblProductRange = New System.Windows.Forms.Label()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.txtProductTo = New Zenbevel.uiCtrlProductCode()
        Me.txtProductFrom = New Zenbevel.uiCtrlProductCode()
        Me.lstLineItems = New Zenbevel.uiListControl()
        Me.tbProductAttributes.SuspendLayout()
        Me.TabPgBasic.SuspendLayout()
        Me.TabPgAdvance.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbProductAttributes
        '
        Me.tbProductAttributes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbProductAttributes.Controls.Add(Me.TabPgBasic)
        Me.tbProductAttributes.Controls.Add(Me.TabPgAdvance)
        Me.tbProductAttributes.Location = New System.Drawing.Point(151, 30)
        Me.tbProductAttributes.Name = "tbProductAttributes"
        Me.tbProductAttributes.SelectedIndex = 0
        Me.tbProductAttributes.Size = New System.Drawing.Size(602, 277)
        Me.tbProductAttributes.TabIndex = 71
        '
        'TabPgBasic
        '
        Me.TabPgBasic.Controls.Add(Me.lstProductVar4)
        Me.TabPgBasic.Controls.Add(Me.lstProductVar1)
        Me.TabPgBasic.Controls.Add(Me.lstProductGroup)
        Me.TabPgBasic.Controls.Add(Me.lstCategory)
        Me.TabPgBasic.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBasic.Name = "TabPgBasic"
        Me.TabPgBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgBasic.Size = New System.Drawing.Size(594, 251)
        Me.TabPgBasic.TabIndex = 0
        Me.TabPgBasic.Text = "Basic"
        Me.TabPgBasic.UseVisualStyleBackColor = True
        '
        'lstProductVar4
        '
        Me.lstProductVar4.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstProductVar4.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar4.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar4.disableWhenChecked = False
        Me.lstProductVar4.HeadingLabelName = Nothing
        Me.lstProductVar4.HeadingText = "Product Var 4"
        Me.lstProductVar4.Location = New System.Drawing.Point(451, 6)
        Me.lstProductVar4.Name = "lstProductVar4"
        Me.lstProductVar4.ShopOwnerID = Nothing
        Me.lstProductVar4.ShowAddNewButton = False
        Me.lstProductVar4.ShowInverse = True
        Me.lstProductVar4.ShowMagnifierButton = False
        Me.lstProductVar4.ShowNoCheck = False
        Me.lstProductVar4.ShowResetAllButton = False
        Me.lstProductVar4.ShowSelectall = True
        Me.lstProductVar4.Size = New System.Drawing.Size(145, 229)
        Me.lstProductVar4.TabIndex = 75
        Me.lstProductVar4.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductVar1
        '
        Me.lstProductVar1.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstProductVar1.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar1.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar1.disableWhenChecked = False
        Me.lstProductVar1.HeadingLabelName = Nothing
        Me.lstProductVar1.HeadingText = "Product Var 1"
        Me.lstProductVar1.Location = New System.Drawing.Point(304, 6)
        Me.lstProductVar1.Name = "lstProductVar1"
        Me.lstProductVar1.ShopOwnerID = Nothing
        Me.lstProductVar1.ShowAddNewButton = False
        Me.lstProductVar1.ShowInverse = True
        Me.lstProductVar1.ShowMagnifierButton = False
        Me.lstProductVar1.ShowNoCheck = False
        Me.lstProductVar1.ShowResetAllButton = False
        Me.lstProductVar1.ShowSelectall = True
        Me.lstProductVar1.Size = New System.Drawing.Size(145, 229)
        Me.lstProductVar1.TabIndex = 74
        Me.lstProductVar1.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductGroup
        '
        Me.lstProductGroup.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstProductGroup.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductGroup.BackColor = System.Drawing.Color.Transparent
        Me.lstProductGroup.disableWhenChecked = False
        Me.lstProductGroup.HeadingLabelName = "lblHeading"
        Me.lstProductGroup.HeadingText = "Product Group"
        Me.lstProductGroup.Location = New System.Drawing.Point(155, 6)
        Me.lstProductGroup.Name = "lstProductGroup"
        Me.lstProductGroup.ShopOwnerID = Nothing
        Me.lstProductGroup.ShowAddNewButton = False
        Me.lstProductGroup.ShowInverse = True
        Me.lstProductGroup.ShowMagnifierButton = False
        Me.lstProductGroup.ShowNoCheck = False
        Me.lstProductGroup.ShowResetAllButton = False
        Me.lstProductGroup.ShowSelectall = True
        Me.lstProductGroup.Size = New System.Drawing.Size(145, 229)
        Me.lstProductGroup.TabIndex = 73
        Me.lstProductGroup.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCategory
        '
        Me.lstCategory.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCategory.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCategory.BackColor = System.Drawing.Color.Transparent
        Me.lstCategory.disableWhenChecked = False
        Me.lstCategory.HeadingLabelName = "lblHeading"
        Me.lstCategory.HeadingText = "Category"
        Me.lstCategory.Location = New System.Drawing.Point(4, 6)
        Me.lstCategory.Name = "lstCategory"
        Me.lstCategory.ShopOwnerID = Nothing
        Me.lstCategory.ShowAddNewButton = False
        Me.lstCategory.ShowInverse = True
        Me.lstCategory.ShowMagnifierButton = False
        Me.lstCategory.ShowNoCheck = False
        Me.lstCategory.ShowResetAllButton = False
        Me.lstCategory.ShowSelectall = True
        Me.lstCategory.Size = New System.Drawing.Size(145, 229)
        Me.lstCategory.TabIndex = 72
        Me.lstCategory.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'TabPgAdvance
        '
        Me.TabPgAdvance.Controls.Add(Me.CancelButton)
        Me.TabPgAdvance.Controls.Add(Me.btnAdvanceHelp)
        Me.TabPgAdvance.Controls.Add(Me.txtComments)
        Me.TabPgAdvance.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAdvance.Name = "TabPgAdvance"
        Me.TabPgAdvance.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgAdvance.Size = New System.Drawing.Size(594, 251)
        Me.TabPgAdvance.TabIndex = 1
        Me.TabPgAdvance.Text = "Advance"
        Me.TabPgAdvance.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Image = CType(resources.GetObject("CancelButton.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(556, 44)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(32, 32)
        Me.CancelButton.TabIndex = 24
        Me.CancelButton.Tag = "Hide Text"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'btnAdvanceHelp
        '
        Me.btnAdvanceHelp.Image = CType(resources.GetObject("btnAdvanceHelp.Image"), System.Drawing.Image)
        Me.btnAdvanceHelp.Location = New System.Drawing.Point(556, 6)
        Me.btnAdvanceHelp.Name = "btnAdvanceHelp"
        Me.btnAdvanceHelp.Size = New System.Drawing.Size(32, 32)
        Me.btnAdvanceHelp.TabIndex = 23
        Me.btnAdvanceHelp.Tag = "Hide Text"
        Me.btnAdvanceHelp.UseVisualStyleBackColor = True
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(3, 6)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ReadOnly = True
        Me.txtComments.Size = New System.Drawing.Size(547, 239)
        Me.txtComments.TabIndex = 22
        '
        'lblProductRange
        '
        Me.lblProductRange.AutoSize = True
        Me.lblProductRange.Location = New System.Drawing.Point(3, 6)
        Me.lblProductRange.Name = "lblProductRange"
        Me.lblProductRange.Size = New System.Drawing.Size(79, 13)
        Me.lblProductRange.TabIndex = 76
        Me.lblProductRange.Text = "Product Range"
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(262, 2)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(13, 13)
        Me.lblSeparator.TabIndex = 77
        Me.lblSeparator.Text = "_"
        '
        'txtProductTo
        '
        Me.txtProductTo.AllowHold = False
        Me.txtProductTo.AllowiWeightBarCodeScanning = False
        Me.txtProductTo.ApplyLineItemFilter = False
        Me.txtProductTo.ClearAfterSelection = False
        Me.txtProductTo.CombinitionCode = ""
        Me.txtProductTo.CombinitionID = 0
        Me.txtProductTo.CombinitionName = ""
        Me.txtProductTo.CostPrice = 0.0R
        Me.txtProductTo.CustomerBarCodeEnabled = False
        Me.txtProductTo.EditMask = Nothing
        Me.txtProductTo.FilterByLineItemCombo = Nothing
        Me.txtProductTo.IsNewRecord = True
        Me.txtProductTo.KeepFocus = False
        Me.txtProductTo.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProductTo.LastSelectedLineItem = Nothing
        Me.txtProductTo.LineItemID = 0
        Me.txtProductTo.LineItemName = ""
        Me.txtProductTo.Location = New System.Drawing.Point(281, 4)
        Me.txtProductTo.Name = "txtProductTo"
        Me.txtProductTo.NewMode = True
        Me.txtProductTo.Price = 0R
        Me.txtProductTo.ProductCode = ""
        Me.txtProductTo.ProductCombinitionID = 0
        Me.txtProductTo.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductTo.ProductID = 0
        Me.txtProductTo.ProductItemID = 0
        Me.txtProductTo.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProductTo.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProductTo.SessionQty = 0R
        Me.txtProductTo.Size = New System.Drawing.Size(163, 20)
        Me.txtProductTo.SizeCode = ""
        Me.txtProductTo.SizeID = 0
        Me.txtProductTo.SizeName = ""
        Me.txtProductTo.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductTo.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtProductTo.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductTo.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtProductTo.Stock = 0R
        Me.txtProductTo.TabIndex = 73
        Me.txtProductTo.Tag = Nothing
        Me.txtProductTo.UsingForSessions = False
        Me.txtProductTo.VAT = 0R
        Me.txtProductTo.VatType = ""
        Me.txtProductTo.VatValue = 0R
        Me.txtProductTo.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'txtProductFrom
        '
        Me.txtProductFrom.AllowHold = False
        Me.txtProductFrom.AllowiWeightBarCodeScanning = False
        Me.txtProductFrom.ApplyLineItemFilter = False
        Me.txtProductFrom.ClearAfterSelection = False
        Me.txtProductFrom.CombinitionCode = ""
        Me.txtProductFrom.CombinitionID = 0
        Me.txtProductFrom.CombinitionName = ""
        Me.txtProductFrom.CostPrice = 0.0R
        Me.txtProductFrom.CustomerBarCodeEnabled = False
        Me.txtProductFrom.EditMask = Nothing
        Me.txtProductFrom.FilterByLineItemCombo = Nothing
        Me.txtProductFrom.IsNewRecord = True
        Me.txtProductFrom.KeepFocus = False
        Me.txtProductFrom.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProductFrom.LastSelectedLineItem = Nothing
        Me.txtProductFrom.LineItemID = 0
        Me.txtProductFrom.LineItemName = ""
        Me.txtProductFrom.Location = New System.Drawing.Point(93, 4)
        Me.txtProductFrom.Name = "txtProductFrom"
        Me.txtProductFrom.NewMode = True
        Me.txtProductFrom.Price = 0R
        Me.txtProductFrom.ProductCode = ""
        Me.txtProductFrom.ProductCombinitionID = 0
        Me.txtProductFrom.ProductHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProductFrom.ProductID = 0
        Me.txtProductFrom.ProductItemID = 0
        Me.txtProductFrom.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProductFrom.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProductFrom.SessionQty = 0R
        Me.txtProductFrom.Size = New System.Drawing.Size(163, 20)
        Me.txtProductFrom.SizeCode = ""
        Me.txtProductFrom.SizeID = 0
        Me.txtProductFrom.SizeName = ""
        Me.txtProductFrom.SKUHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductFrom.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtProductFrom.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtProductFrom.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtProductFrom.Stock = 0R
        Me.txtProductFrom.TabIndex = 72
        Me.txtProductFrom.Tag = Nothing
        Me.txtProductFrom.UsingForSessions = False
        Me.txtProductFrom.VAT = 0R
        Me.txtProductFrom.VatType = ""
        Me.txtProductFrom.VatValue = 0R
        Me.txtProductFrom.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'lstLineItems
        '
        Me.lstLineItems.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstLineItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstLineItems.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstLineItems.BackColor = System.Drawing.Color.Transparent
        Me.lstLineItems.disableWhenChecked = False
        Me.lstLineItems.HeadingLabelName = "lblHeading"
        Me.lstLineItems.HeadingText = "Line Items"
        Me.lstLineItems.Location = New System.Drawing.Point(0, 58)
        Me.lstLineItems.Name = "lstLineItems"
        Me.lstLineItems.ShopOwnerID = Nothing
        Me.lstLineItems.ShowAddNewButton = False
        Me.lstLineItems.ShowInverse = True
        Me.lstLineItems.ShowMagnifierButton = False
        Me.lstLineItems.ShowNoCheck = False
        Me.lstLineItems.ShowResetAllButton = False
        Me.lstLineItems.ShowSelectall = True
        Me.lstLineItems.Size = New System.Drawing.Size(145, 229)
        Me.lstLineItems.TabIndex = 70
        Me.lstLineItems.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'uiCtrlReportCriteria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblSeparator)
        Me.Controls.Add(Me.lblProductRange)
        Me.Controls.Add(Me.txtProductTo)
        Me.Controls.Add(Me.txtProductFrom)
        Me.Controls.Add(Me.tbProductAttributes)
        Me.Controls.Add(Me.lstLineItems)
        Me.Name = "uiCtrlReportCriteria"
        Me.Size = New System.Drawing.Size(756, 307)
        Me.tbProductAttributes.ResumeLayout(False)
        Me.TabPgBasic.ResumeLayout(False)
        Me.TabPgAdvance.ResumeLayout(False)
        Me.TabPgAdvance.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstLineItems As uiListControl
    Friend WithEvents tbProductAttributes As System.Windows.Forms.TabControl
    Friend WithEvents TabPgBasic As System.Windows.Forms.TabPage
    Friend WithEvents TabPgAdvance As System.Windows.Forms.TabPage
    Friend WithEvents lstCategory As uiListControl
    Friend WithEvents lstProductGroup As uiListControl
    Friend WithEvents lstProductVar1 As uiListControl
    Friend WithEvents lstProductVar4 As uiListControl
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtProductFrom As uiCtrlProductCode
    Friend WithEvents txtProductTo As uiCtrlProductCode
    Friend WithEvents lblProductRange As System.Windows.Forms.Label
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents btnAdvanceHelp As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button

End Class
