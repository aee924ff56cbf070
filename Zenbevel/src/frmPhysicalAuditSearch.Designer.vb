<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhysicalAuditSearch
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
        Me.TabCity = New System.Windows.Forms.TabControl
        Me.TabPgCity = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkShowDetail = New System.Windows.Forms.CheckBox
        Me.cboFilter = New System.Windows.Forms.ComboBox
        Me.grpBoxOtherOptions = New System.Windows.Forms.GroupBox
        Me.optAll = New System.Windows.Forms.RadioButton
        Me.optOther = New System.Windows.Forms.RadioButton
        Me.optPhysicalAuditItems = New System.Windows.Forms.RadioButton
        Me.grpBoxViewOptions = New System.Windows.Forms.GroupBox
        Me.optBoth = New System.Windows.Forms.RadioButton
        Me.optCost = New System.Windows.Forms.RadioButton
        Me.optRetail = New System.Windows.Forms.RadioButton
        Me.optNone = New System.Windows.Forms.RadioButton
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox
        Me.grdSearchCriteria = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.UiCtrlProductCode1 = New Zenbevel.uiCtrlProductCode
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.TabCity.SuspendLayout()
        Me.TabPgCity.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBoxOtherOptions.SuspendLayout()
        Me.grpBoxViewOptions.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        CType(Me.grdSearchCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCity
        '
        Me.TabCity.Controls.Add(Me.TabPgCity)
        Me.TabCity.Location = New System.Drawing.Point(0, 0)
        Me.TabCity.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCity.Name = "TabCity"
        Me.TabCity.Padding = New System.Drawing.Point(0, 0)
        Me.TabCity.SelectedIndex = 0
        Me.TabCity.Size = New System.Drawing.Size(1028, 561)
        Me.TabCity.TabIndex = 1
        '
        'TabPgCity
        '
        Me.TabPgCity.Controls.Add(Me.GroupBox2)
        Me.TabPgCity.Controls.Add(Me.GroupBox1)
        Me.TabPgCity.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCity.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCity.Name = "TabPgCity"
        Me.TabPgCity.Size = New System.Drawing.Size(1020, 535)
        Me.TabPgCity.TabIndex = 0
        Me.TabPgCity.Text = "Physical Audit Search"
        Me.TabPgCity.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkShowDetail)
        Me.GroupBox2.Controls.Add(Me.cboFilter)
        Me.GroupBox2.Controls.Add(Me.UiCtrlProductCode1)
        Me.GroupBox2.Controls.Add(Me.grpBoxOtherOptions)
        Me.GroupBox2.Controls.Add(Me.grpBoxViewOptions)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.lblProductCode)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 243)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 287)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'chkShowDetail
        '
        Me.chkShowDetail.AutoSize = True
        Me.chkShowDetail.Location = New System.Drawing.Point(901, 47)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(83, 17)
        Me.chkShowDetail.TabIndex = 30
        Me.chkShowDetail.Text = "Show Detail"
        Me.chkShowDetail.UseVisualStyleBackColor = True
        '
        'cboFilter
        '
        Me.cboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter.FormattingEnabled = True
        Me.cboFilter.Location = New System.Drawing.Point(752, 44)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Size = New System.Drawing.Size(143, 21)
        Me.cboFilter.TabIndex = 29
        '
        'grpBoxOtherOptions
        '
        Me.grpBoxOtherOptions.Controls.Add(Me.optAll)
        Me.grpBoxOtherOptions.Controls.Add(Me.optOther)
        Me.grpBoxOtherOptions.Controls.Add(Me.optPhysicalAuditItems)
        Me.grpBoxOtherOptions.Location = New System.Drawing.Point(485, 35)
        Me.grpBoxOtherOptions.Name = "grpBoxOtherOptions"
        Me.grpBoxOtherOptions.Size = New System.Drawing.Size(260, 34)
        Me.grpBoxOtherOptions.TabIndex = 7
        Me.grpBoxOtherOptions.TabStop = False
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Location = New System.Drawing.Point(219, 12)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(36, 17)
        Me.optAll.TabIndex = 3
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'optOther
        '
        Me.optOther.AutoSize = True
        Me.optOther.Location = New System.Drawing.Point(150, 12)
        Me.optOther.Name = "optOther"
        Me.optOther.Size = New System.Drawing.Size(51, 17)
        Me.optOther.TabIndex = 2
        Me.optOther.TabStop = True
        Me.optOther.Text = "Other"
        Me.optOther.UseVisualStyleBackColor = True
        '
        'optPhysicalAuditItems
        '
        Me.optPhysicalAuditItems.AutoSize = True
        Me.optPhysicalAuditItems.Checked = True
        Me.optPhysicalAuditItems.Location = New System.Drawing.Point(13, 12)
        Me.optPhysicalAuditItems.Name = "optPhysicalAuditItems"
        Me.optPhysicalAuditItems.Size = New System.Drawing.Size(119, 17)
        Me.optPhysicalAuditItems.TabIndex = 1
        Me.optPhysicalAuditItems.TabStop = True
        Me.optPhysicalAuditItems.Text = "Physical Audit Items"
        Me.optPhysicalAuditItems.UseVisualStyleBackColor = True
        '
        'grpBoxViewOptions
        '
        Me.grpBoxViewOptions.Controls.Add(Me.optBoth)
        Me.grpBoxViewOptions.Controls.Add(Me.optCost)
        Me.grpBoxViewOptions.Controls.Add(Me.optRetail)
        Me.grpBoxViewOptions.Controls.Add(Me.optNone)
        Me.grpBoxViewOptions.Location = New System.Drawing.Point(216, 35)
        Me.grpBoxViewOptions.Name = "grpBoxViewOptions"
        Me.grpBoxViewOptions.Size = New System.Drawing.Size(265, 34)
        Me.grpBoxViewOptions.TabIndex = 6
        Me.grpBoxViewOptions.TabStop = False
        Me.grpBoxViewOptions.Text = "View Options"
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Location = New System.Drawing.Point(215, 12)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(47, 17)
        Me.optBoth.TabIndex = 3
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Both"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'optCost
        '
        Me.optCost.AutoSize = True
        Me.optCost.Location = New System.Drawing.Point(151, 12)
        Me.optCost.Name = "optCost"
        Me.optCost.Size = New System.Drawing.Size(46, 17)
        Me.optCost.TabIndex = 2
        Me.optCost.TabStop = True
        Me.optCost.Text = "Cost"
        Me.optCost.UseVisualStyleBackColor = True
        '
        'optRetail
        '
        Me.optRetail.AutoSize = True
        Me.optRetail.Location = New System.Drawing.Point(81, 12)
        Me.optRetail.Name = "optRetail"
        Me.optRetail.Size = New System.Drawing.Size(52, 17)
        Me.optRetail.TabIndex = 1
        Me.optRetail.TabStop = True
        Me.optRetail.Text = "Retail"
        Me.optRetail.UseVisualStyleBackColor = True
        '
        'optNone
        '
        Me.optNone.AutoSize = True
        Me.optNone.Checked = True
        Me.optNone.Location = New System.Drawing.Point(12, 12)
        Me.optNone.Name = "optNone"
        Me.optNone.Size = New System.Drawing.Size(51, 17)
        Me.optNone.TabIndex = 0
        Me.optNone.TabStop = True
        Me.optNone.Text = "None"
        Me.optNone.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.[False]
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 75)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 207)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(6, 47)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(83, 15)
        Me.lblProductCode.TabIndex = 0
        Me.lblProductCode.Text = "Product"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 234)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.grdSearchCriteria)
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 11)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(984, 217)
        Me.grpBoxSearchCriteria.TabIndex = 3
        Me.grpBoxSearchCriteria.TabStop = False
        Me.grpBoxSearchCriteria.Text = "Search Criteria"
        '
        'grdSearchCriteria
        '
        Me.grdSearchCriteria.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdSearchCriteria.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSearchCriteria.EmptyRows = True
        Me.grdSearchCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSearchCriteria.GroupByBoxVisible = False
        Me.grdSearchCriteria.HideSelection = Janus.Windows.GridEX.HideSelection.[False]
        Me.grdSearchCriteria.Location = New System.Drawing.Point(9, 20)
        Me.grdSearchCriteria.Name = "grdSearchCriteria"
        Me.grdSearchCriteria.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdSearchCriteria.Size = New System.Drawing.Size(218, 191)
        Me.grdSearchCriteria.TabIndex = 5
        Me.grdSearchCriteria.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdSearchCriteria.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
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
        Me.Panel1.TabIndex = 5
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
        Me.UiCtrlProductCode1.EditMask = Nothing
        Me.UiCtrlProductCode1.FilterByLineItemCombo = Nothing
        Me.UiCtrlProductCode1.IsNewRecord = False
        Me.UiCtrlProductCode1.KeepFocus = False
        Me.UiCtrlProductCode1.LastKeyPressed = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.LastSelectedLineItem = Nothing
        Me.UiCtrlProductCode1.LineItemID = 0
        Me.UiCtrlProductCode1.LineItemName = ""
        Me.UiCtrlProductCode1.Location = New System.Drawing.Point(55, 44)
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
        Me.UiCtrlProductCode1.Size = New System.Drawing.Size(153, 20)
        Me.UiCtrlProductCode1.SizeCode = ""
        Me.UiCtrlProductCode1.SizeID = 0
        Me.UiCtrlProductCode1.SizeName = ""
        Me.UiCtrlProductCode1.SKUHelpKey = System.Windows.Forms.Keys.F1
        Me.UiCtrlProductCode1.SKUHelpKeyWithPackQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKey = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty = System.Windows.Forms.Keys.None
        Me.UiCtrlProductCode1.Stock = 0
        Me.UiCtrlProductCode1.TabIndex = 28
        Me.UiCtrlProductCode1.Tag = "IsRequired"
        Me.UiCtrlProductCode1.VAT = 0
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 3
        Me.UiCtrlGridBar1.TabStop = False
        '
        'frmPhysicalAuditSearch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCity)
        Me.Name = "frmPhysicalAuditSearch"
        Me.ShowInTaskbar = False
        Me.Text = "Physical Audit Search"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCity.ResumeLayout(False)
        Me.TabPgCity.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpBoxOtherOptions.ResumeLayout(False)
        Me.grpBoxOtherOptions.PerformLayout()
        Me.grpBoxViewOptions.ResumeLayout(False)
        Me.grpBoxViewOptions.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        CType(Me.grdSearchCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCity As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCity As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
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
    Friend WithEvents grpBoxSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents grdSearchCriteria As Janus.Windows.GridEX.GridEX
    Friend WithEvents grpBoxViewOptions As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxOtherOptions As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlProductCode1 As Zenbevel.uiCtrlProductCode
    Friend WithEvents optNone As System.Windows.Forms.RadioButton
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optCost As System.Windows.Forms.RadioButton
    Friend WithEvents optRetail As System.Windows.Forms.RadioButton
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Friend WithEvents optOther As System.Windows.Forms.RadioButton
    Friend WithEvents optPhysicalAuditItems As System.Windows.Forms.RadioButton
    Friend WithEvents cboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowDetail As System.Windows.Forms.CheckBox
End Class
