<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductRetailPriceChange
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
        Me.TabPriceChange = New System.Windows.Forms.TabControl()
        Me.TabPgCriteria = New System.Windows.Forms.TabPage()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.UiCtrlReportCriteria1 = New Zenbevel.uiCtrlReportCriteria()
        Me.TabPgChangePrice = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProduct = New Zenbevel.uiCtrlProductCode()
        Me.rdbUpdate = New System.Windows.Forms.RadioButton()
        Me.rdbNew = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnGeneratePrice = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cboActions = New System.Windows.Forms.ComboBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.lblActions = New System.Windows.Forms.Label()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.TabPriceChange.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPgChangePrice.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPriceChange
        '
        Me.TabPriceChange.Controls.Add(Me.TabPgCriteria)
        Me.TabPriceChange.Controls.Add(Me.TabPgChangePrice)
        Me.TabPriceChange.Location = New System.Drawing.Point(0, 0)
        Me.TabPriceChange.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPriceChange.Name = "TabPriceChange"
        Me.TabPriceChange.Padding = New System.Drawing.Point(0, 0)
        Me.TabPriceChange.SelectedIndex = 0
        Me.TabPriceChange.Size = New System.Drawing.Size(1028, 557)
        Me.TabPriceChange.TabIndex = 0
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.btnMoveNext)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox3)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 531)
        Me.TabPgCriteria.TabIndex = 1
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'btnMoveNext
        '
        Me.btnMoveNext.Location = New System.Drawing.Point(853, 498)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(156, 30)
        Me.btnMoveNext.TabIndex = 1
        Me.btnMoveNext.Text = "Move Next >>>>>"
        Me.btnMoveNext.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.UiCtrlReportCriteria1)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(766, 491)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'UiCtrlReportCriteria1
        '
        Me.UiCtrlReportCriteria1.BackColor = System.Drawing.Color.Transparent
        Me.UiCtrlReportCriteria1.Location = New System.Drawing.Point(6, 9)
        Me.UiCtrlReportCriteria1.Name = "UiCtrlReportCriteria1"
        Me.UiCtrlReportCriteria1.Size = New System.Drawing.Size(757, 476)
        Me.UiCtrlReportCriteria1.TabIndex = 0
        Me.UiCtrlReportCriteria1.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPgChangePrice
        '
        Me.TabPgChangePrice.Controls.Add(Me.GroupBox1)
        Me.TabPgChangePrice.Controls.Add(Me.GroupBox2)
        Me.TabPgChangePrice.Location = New System.Drawing.Point(4, 22)
        Me.TabPgChangePrice.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgChangePrice.Name = "TabPgChangePrice"
        Me.TabPgChangePrice.Size = New System.Drawing.Size(1020, 531)
        Me.TabPgChangePrice.TabIndex = 0
        Me.TabPgChangePrice.Text = "Set Price"
        Me.TabPgChangePrice.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpDate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtProduct)
        Me.GroupBox1.Controls.Add(Me.rdbUpdate)
        Me.GroupBox1.Controls.Add(Me.rdbNew)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 66)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'dtpDate
        '
        Me.dtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDate.Location = New System.Drawing.Point(400, 36)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(104, 20)
        Me.dtpDate.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(281, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Price Applicable From"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Add Product"
        '
        'txtProduct
        '
        Me.txtProduct.AllowHold = False
        Me.txtProduct.AllowiWeightBarCodeScanning = False
        Me.txtProduct.ApplyLineItemFilter = False
        Me.txtProduct.ClearAfterSelection = True
        Me.txtProduct.CombinitionCode = ""
        Me.txtProduct.CombinitionID = 0
        Me.txtProduct.CombinitionName = ""
        Me.txtProduct.CostPrice = 0R
        Me.txtProduct.CustomerBarCodeEnabled = False
        Me.txtProduct.EditMask = ""
        Me.txtProduct.FilterByLineItemCombo = Nothing
        Me.txtProduct.IsNewRecord = False
        Me.txtProduct.KeepFocus = True
        Me.txtProduct.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.txtProduct.LastSelectedLineItem = Nothing
        Me.txtProduct.LineItemID = 0
        Me.txtProduct.LineItemName = ""
        Me.txtProduct.Location = New System.Drawing.Point(85, 37)
        Me.txtProduct.Name = "txtProduct"
        Me.txtProduct.NewMode = False
        Me.txtProduct.Price = 0R
        Me.txtProduct.ProductCode = ""
        Me.txtProduct.ProductCombinitionID = 0
        Me.txtProduct.ProductHelpKey = System.Windows.Forms.Keys.None
        Me.txtProduct.ProductHelpKeyWithAllLineItems = System.Windows.Forms.Keys.None
        Me.txtProduct.ProductID = 0
        Me.txtProduct.ProductItemID = 0
        Me.txtProduct.ProductTemplateKey = System.Windows.Forms.Keys.None
        Me.txtProduct.ScanningMode = Zenbevel.uiCtrlProductCode.BarCodeStyles.StandardBarCode
        Me.txtProduct.SessionQty = 0R
        Me.txtProduct.Size = New System.Drawing.Size(186, 20)
        Me.txtProduct.SizeCode = ""
        Me.txtProduct.SizeID = 0
        Me.txtProduct.SizeName = ""
        Me.txtProduct.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.txtProduct.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.txtProduct.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.txtProduct.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.txtProduct.Stock = 0R
        Me.txtProduct.TabIndex = 3
        Me.txtProduct.Tag = ""
        Me.txtProduct.UsingForSessions = False
        Me.txtProduct.VAT = 0R
        Me.txtProduct.VatType = ""
        Me.txtProduct.VatValue = 0R
        Me.txtProduct.WhichKeyPressed = System.Windows.Forms.Keys.None
        '
        'rdbUpdate
        '
        Me.rdbUpdate.AutoSize = True
        Me.rdbUpdate.Location = New System.Drawing.Point(161, 14)
        Me.rdbUpdate.Name = "rdbUpdate"
        Me.rdbUpdate.Size = New System.Drawing.Size(60, 17)
        Me.rdbUpdate.TabIndex = 1
        Me.rdbUpdate.TabStop = True
        Me.rdbUpdate.Text = "Update"
        Me.rdbUpdate.UseVisualStyleBackColor = True
        '
        'rdbNew
        '
        Me.rdbNew.AutoSize = True
        Me.rdbNew.Checked = True
        Me.rdbNew.Location = New System.Drawing.Point(85, 14)
        Me.rdbNew.Name = "rdbNew"
        Me.rdbNew.Size = New System.Drawing.Size(47, 17)
        Me.rdbNew.TabIndex = 0
        Me.rdbNew.TabStop = True
        Me.rdbNew.Text = "New"
        Me.rdbNew.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 78)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 444)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(5, 83)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(987, 355)
        Me.grdAllRecords.TabIndex = 18
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnGeneratePrice)
        Me.GroupBox4.Controls.Add(Me.txtValue)
        Me.GroupBox4.Controls.Add(Me.cboActions)
        Me.GroupBox4.Controls.Add(Me.lblValue)
        Me.GroupBox4.Controls.Add(Me.lblActions)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(983, 38)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'btnGeneratePrice
        '
        Me.btnGeneratePrice.Location = New System.Drawing.Point(546, 11)
        Me.btnGeneratePrice.Name = "btnGeneratePrice"
        Me.btnGeneratePrice.Size = New System.Drawing.Size(99, 23)
        Me.btnGeneratePrice.TabIndex = 4
        Me.btnGeneratePrice.Text = "Generate Price"
        Me.btnGeneratePrice.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(412, 12)
        Me.txtValue.MaxLength = 15
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(101, 20)
        Me.txtValue.TabIndex = 3
        Me.txtValue.TabStop = False
        Me.txtValue.Tag = ""
        '
        'cboActions
        '
        Me.cboActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActions.FormattingEnabled = True
        Me.cboActions.Location = New System.Drawing.Point(66, 12)
        Me.cboActions.Name = "cboActions"
        Me.cboActions.Size = New System.Drawing.Size(278, 21)
        Me.cboActions.TabIndex = 1
        Me.cboActions.Tag = ""
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(370, 15)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(43, 15)
        Me.lblValue.TabIndex = 2
        Me.lblValue.Text = "Value"
        '
        'lblActions
        '
        Me.lblActions.Location = New System.Drawing.Point(7, 15)
        Me.lblActions.Name = "lblActions"
        Me.lblActions.Size = New System.Drawing.Size(55, 15)
        Me.lblActions.TabIndex = 0
        Me.lblActions.Text = "Action"
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 52)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 0
        Me.UiCtrlGridBar1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 556)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmProductRetailPriceChange
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabPriceChange)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductRetailPriceChange"
        Me.Text = "Set Product Retail Price"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabPriceChange.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPgChangePrice.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPriceChange As System.Windows.Forms.TabControl
    Friend WithEvents TabPgChangePrice As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlReportCriteria1 As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProduct As Zenbevel.uiCtrlProductCode
    Friend WithEvents rdbUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNew As System.Windows.Forms.RadioButton
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnGeneratePrice As System.Windows.Forms.Button
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cboActions As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblActions As System.Windows.Forms.Label
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
End Class
