<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhysicalAuditSession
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhysicalAuditSession))
        Me.TabPhysicalAuditSession = New System.Windows.Forms.TabControl
        Me.TabPgPhyAuditSession = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.grpBoxSessionName = New System.Windows.Forms.GroupBox
        Me.btnCancelSessionName = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtSessionName = New System.Windows.Forms.TextBox
        Me.lblSessionName = New System.Windows.Forms.Label
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox
        Me.btnFastLoad = New System.Windows.Forms.Button
        Me.txtSaveSessionName = New System.Windows.Forms.TextBox
        Me.lblSavedSessionName = New System.Windows.Forms.Label
        Me.btnLoadProducts = New System.Windows.Forms.Button
        Me.btnLoadData = New System.Windows.Forms.Button
        Me.chkHoldProductHelp = New System.Windows.Forms.CheckBox
        Me.chkEnableProductQty = New System.Windows.Forms.CheckBox
        Me.chkDistinctProduct = New System.Windows.Forms.CheckBox
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.txtSystemInventory = New System.Windows.Forms.TextBox
        Me.lblProductQty = New System.Windows.Forms.Label
        Me.dlgOpenSessionsFile = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode
        Me.TabPhysicalAuditSession.SuspendLayout()
        Me.TabPgPhyAuditSession.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBoxSessionName.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPhysicalAuditSession
        '
        Me.TabPhysicalAuditSession.Controls.Add(Me.TabPgPhyAuditSession)
        Me.TabPhysicalAuditSession.Location = New System.Drawing.Point(0, 0)
        Me.TabPhysicalAuditSession.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPhysicalAuditSession.Name = "TabPhysicalAuditSession"
        Me.TabPhysicalAuditSession.Padding = New System.Drawing.Point(0, 0)
        Me.TabPhysicalAuditSession.SelectedIndex = 0
        Me.TabPhysicalAuditSession.Size = New System.Drawing.Size(507, 539)
        Me.TabPhysicalAuditSession.TabIndex = 3
        '
        'TabPgPhyAuditSession
        '
        Me.TabPgPhyAuditSession.Controls.Add(Me.GroupBox2)
        Me.TabPgPhyAuditSession.Controls.Add(Me.GroupBox1)
        Me.TabPgPhyAuditSession.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPhyAuditSession.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPhyAuditSession.Name = "TabPgPhyAuditSession"
        Me.TabPgPhyAuditSession.Size = New System.Drawing.Size(499, 513)
        Me.TabPgPhyAuditSession.TabIndex = 0
        Me.TabPgPhyAuditSession.Text = "Multiple Sessions Screen"
        Me.TabPgPhyAuditSession.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnUpdate)
        Me.GroupBox2.Controls.Add(Me.btnSave)
        Me.GroupBox2.Controls.Add(Me.grpBoxSessionName)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(485, 397)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(60, 345)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 12
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(6, 345)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'grpBoxSessionName
        '
        Me.grpBoxSessionName.Controls.Add(Me.btnCancelSessionName)
        Me.grpBoxSessionName.Controls.Add(Me.btnOK)
        Me.grpBoxSessionName.Controls.Add(Me.txtSessionName)
        Me.grpBoxSessionName.Controls.Add(Me.lblSessionName)
        Me.grpBoxSessionName.Location = New System.Drawing.Point(119, 129)
        Me.grpBoxSessionName.Name = "grpBoxSessionName"
        Me.grpBoxSessionName.Size = New System.Drawing.Size(265, 100)
        Me.grpBoxSessionName.TabIndex = 5
        Me.grpBoxSessionName.TabStop = False
        '
        'btnCancelSessionName
        '
        Me.btnCancelSessionName.Location = New System.Drawing.Point(182, 68)
        Me.btnCancelSessionName.Name = "btnCancelSessionName"
        Me.btnCancelSessionName.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelSessionName.TabIndex = 3
        Me.btnCancelSessionName.Text = "Cancel"
        Me.btnCancelSessionName.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(102, 68)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtSessionName
        '
        Me.txtSessionName.Location = New System.Drawing.Point(12, 43)
        Me.txtSessionName.Name = "txtSessionName"
        Me.txtSessionName.Size = New System.Drawing.Size(245, 20)
        Me.txtSessionName.TabIndex = 1
        '
        'lblSessionName
        '
        Me.lblSessionName.AutoSize = True
        Me.lblSessionName.Location = New System.Drawing.Point(6, 26)
        Me.lblSessionName.Name = "lblSessionName"
        Me.lblSessionName.Size = New System.Drawing.Size(103, 13)
        Me.lblSessionName.TabIndex = 0
        Me.lblSessionName.Text = "Enter Session Name"
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdAllRecords.AutomaticSort = False
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 44)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdAllRecords.ShowEmptyFields = False
        Me.grdAllRecords.Size = New System.Drawing.Size(475, 296)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ColumnNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(485, 102)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnFastLoad)
        Me.grpBoxSearchCriteria.Controls.Add(Me.txtSaveSessionName)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblSavedSessionName)
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnLoadProducts)
        Me.grpBoxSearchCriteria.Controls.Add(Me.btnLoadData)
        Me.grpBoxSearchCriteria.Controls.Add(Me.chkHoldProductHelp)
        Me.grpBoxSearchCriteria.Controls.Add(Me.chkEnableProductQty)
        Me.grpBoxSearchCriteria.Controls.Add(Me.chkDistinctProduct)
        Me.grpBoxSearchCriteria.Controls.Add(Me.UiCtrlProductCode1)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblProductCode)
        Me.grpBoxSearchCriteria.Controls.Add(Me.txtSystemInventory)
        Me.grpBoxSearchCriteria.Controls.Add(Me.lblProductQty)
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 6)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(472, 91)
        Me.grpBoxSearchCriteria.TabIndex = 3
        Me.grpBoxSearchCriteria.TabStop = False
        '
        'btnFastLoad
        '
        Me.btnFastLoad.Image = CType(resources.GetObject("btnFastLoad.Image"), System.Drawing.Image)
        Me.btnFastLoad.Location = New System.Drawing.Point(423, 45)
        Me.btnFastLoad.Name = "btnFastLoad"
        Me.btnFastLoad.Size = New System.Drawing.Size(48, 46)
        Me.btnFastLoad.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnFastLoad, "Load Alternate Barcodes")
        Me.btnFastLoad.UseVisualStyleBackColor = True
        '
        'txtSaveSessionName
        '
        Me.txtSaveSessionName.Enabled = False
        Me.txtSaveSessionName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaveSessionName.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.txtSaveSessionName.Location = New System.Drawing.Point(317, 22)
        Me.txtSaveSessionName.MaxLength = 50
        Me.txtSaveSessionName.Name = "txtSaveSessionName"
        Me.txtSaveSessionName.Size = New System.Drawing.Size(132, 20)
        Me.txtSaveSessionName.TabIndex = 22
        Me.txtSaveSessionName.Tag = ""
        Me.txtSaveSessionName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSavedSessionName
        '
        Me.lblSavedSessionName.Location = New System.Drawing.Point(315, 8)
        Me.lblSavedSessionName.Name = "lblSavedSessionName"
        Me.lblSavedSessionName.Size = New System.Drawing.Size(100, 15)
        Me.lblSavedSessionName.TabIndex = 21
        Me.lblSavedSessionName.Text = "Session Name"
        '
        'btnLoadProducts
        '
        Me.btnLoadProducts.Image = CType(resources.GetObject("btnLoadProducts.Image"), System.Drawing.Image)
        Me.btnLoadProducts.Location = New System.Drawing.Point(372, 45)
        Me.btnLoadProducts.Name = "btnLoadProducts"
        Me.btnLoadProducts.Size = New System.Drawing.Size(48, 46)
        Me.btnLoadProducts.TabIndex = 11
        Me.btnLoadProducts.Tag = "HideText"
        Me.btnLoadProducts.Text = " "
        Me.ToolTip1.SetToolTip(Me.btnLoadProducts, "Load products which do not exist at shop")
        Me.btnLoadProducts.UseVisualStyleBackColor = True
        '
        'btnLoadData
        '
        Me.btnLoadData.Image = CType(resources.GetObject("btnLoadData.Image"), System.Drawing.Image)
        Me.btnLoadData.Location = New System.Drawing.Point(318, 45)
        Me.btnLoadData.Name = "btnLoadData"
        Me.btnLoadData.Size = New System.Drawing.Size(48, 46)
        Me.btnLoadData.TabIndex = 10
        Me.btnLoadData.Tag = "HideText"
        Me.ToolTip1.SetToolTip(Me.btnLoadData, "Load data from file")
        Me.btnLoadData.UseVisualStyleBackColor = True
        '
        'chkHoldProductHelp
        '
        Me.chkHoldProductHelp.AutoSize = True
        Me.chkHoldProductHelp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHoldProductHelp.Location = New System.Drawing.Point(181, 45)
        Me.chkHoldProductHelp.Name = "chkHoldProductHelp"
        Me.chkHoldProductHelp.Size = New System.Drawing.Size(113, 17)
        Me.chkHoldProductHelp.TabIndex = 20
        Me.chkHoldProductHelp.Text = "Hold Product Help"
        Me.chkHoldProductHelp.UseVisualStyleBackColor = True
        '
        'chkEnableProductQty
        '
        Me.chkEnableProductQty.AutoSize = True
        Me.chkEnableProductQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableProductQty.Location = New System.Drawing.Point(176, 28)
        Me.chkEnableProductQty.Name = "chkEnableProductQty"
        Me.chkEnableProductQty.Size = New System.Drawing.Size(118, 17)
        Me.chkEnableProductQty.TabIndex = 19
        Me.chkEnableProductQty.Text = "Enable Product Qty"
        Me.chkEnableProductQty.UseVisualStyleBackColor = True
        '
        'chkDistinctProduct
        '
        Me.chkDistinctProduct.AutoSize = True
        Me.chkDistinctProduct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDistinctProduct.Checked = True
        Me.chkDistinctProduct.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDistinctProduct.Location = New System.Drawing.Point(193, 11)
        Me.chkDistinctProduct.Name = "chkDistinctProduct"
        Me.chkDistinctProduct.Size = New System.Drawing.Size(101, 17)
        Me.chkDistinctProduct.TabIndex = 18
        Me.chkDistinctProduct.Text = "Distinct Product"
        Me.chkDistinctProduct.UseVisualStyleBackColor = True
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(7, 50)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(100, 15)
        Me.lblProductCode.TabIndex = 16
        Me.lblProductCode.Text = "Product Code"
        '
        'txtSystemInventory
        '
        Me.txtSystemInventory.Location = New System.Drawing.Point(10, 27)
        Me.txtSystemInventory.MaxLength = 8
        Me.txtSystemInventory.Name = "txtSystemInventory"
        Me.txtSystemInventory.Size = New System.Drawing.Size(132, 20)
        Me.txtSystemInventory.TabIndex = 14
        Me.txtSystemInventory.Tag = ""
        Me.txtSystemInventory.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblProductQty
        '
        Me.lblProductQty.Location = New System.Drawing.Point(7, 11)
        Me.lblProductQty.Name = "lblProductQty"
        Me.lblProductQty.Size = New System.Drawing.Size(100, 15)
        Me.lblProductQty.TabIndex = 13
        Me.lblProductQty.Text = "Product Quantity"
        '
        'dlgOpenSessionsFile
        '
        Me.dlgOpenSessionsFile.Filter = "Text Files|*.txt"
        Me.dlgOpenSessionsFile.Title = "Open"
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(474, 25)
        Me.UiCtrlGridBar1.TabIndex = 3
        Me.UiCtrlGridBar1.TabStop = False
        '
        'UiCtrlProductCode1
        '
        Me.UiCtrlProductCode1.AllowHold = False
        Me.UiCtrlProductCode1.AllowiWeightBarCodeScanning = False
        Me.UiCtrlProductCode1.ApplyLineItemFilter = False
        Me.UiCtrlProductCode1.ClearAfterSelection = True
        Me.UiCtrlProductCode1.CombinitionCode = ""
        Me.UiCtrlProductCode1.CombinitionID = 0
        Me.UiCtrlProductCode1.CombinitionName = ""
        Me.UiCtrlProductCode1.CostPrice = 0
        Me.UiCtrlProductCode1.CustomerBarCodeEnabled = False
        Me.UiCtrlProductCode1.EditMask = ""
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = True
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(10, 65)
        Me.UiCtrlProductCode1.Name = "UiCtrlProductCode1"
        Me.UiCtrlProductCode1.NewMode = False
        Me.UiCtrlProductCode1.Price = 0
        Me.UiCtrlProductCode1.ProductCode = ""
        Me.UiCtrlProductCode1.ProductCombinitionID = 0
        Me.UiCtrlProductCode1.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ProductID = 0
        Me.UiCtrlProductCode1.ProductItemID = 0
        Me.UiCtrlProductCode1.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.UiCtrlProductCode1.SessionQty = 0
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(132, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.F6
        Me.UiCtrlProductCode1.Stock = 0
        Me.UiCtrlProductCode1.TabIndex = 17
        Me.UiCtrlProductCode1.Tag = ""
        Me.UiCtrlProductCode1.UsingForSessions = False
        Me.UiCtrlProductCode1.VAT = 0
        Me.UiCtrlProductCode1.VatType = ""
        Me.UiCtrlProductCode1.VatValue = 0
        Me.UiCtrlProductCode1.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'frmPhysicalAuditSession
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 548)
        Me.Controls.Add(Me.TabPhysicalAuditSession)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmPhysicalAuditSession"
        Me.ShowInTaskbar = False
        Me.Text = "New Session"
        Me.TabPhysicalAuditSession.ResumeLayout(False)
        Me.TabPgPhyAuditSession.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpBoxSessionName.ResumeLayout(False)
        Me.grpBoxSessionName.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        Me.grpBoxSearchCriteria.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPhysicalAuditSession As System.Windows.Forms.TabControl
    Friend WithEvents TabPgPhyAuditSession As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents txtSystemInventory As System.Windows.Forms.TextBox
    Friend WithEvents lblProductQty As System.Windows.Forms.Label
    Friend WithEvents UiCtrlProductCode1 As Zenbevel.uiCtrlProductCode
    Friend WithEvents chkEnableProductQty As System.Windows.Forms.CheckBox
    Friend WithEvents chkDistinctProduct As System.Windows.Forms.CheckBox
    Friend WithEvents chkHoldProductHelp As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoadProducts As System.Windows.Forms.Button
    Friend WithEvents btnLoadData As System.Windows.Forms.Button
    Friend WithEvents txtSaveSessionName As System.Windows.Forms.TextBox
    Friend WithEvents lblSavedSessionName As System.Windows.Forms.Label
    Friend WithEvents grpBoxSessionName As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelSessionName As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtSessionName As System.Windows.Forms.TextBox
    Friend WithEvents lblSessionName As System.Windows.Forms.Label
    Friend WithEvents dlgOpenSessionsFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnFastLoad As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
