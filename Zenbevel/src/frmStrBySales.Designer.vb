<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStrBySales
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabSTRInvLevel = New System.Windows.Forms.TabControl
        Me.TabPgSelection = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnStep = New System.Windows.Forms.Button
        Me.chkIncludeSourceQty = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboShopPriority = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSourceShopInvLevel = New System.Windows.Forms.ComboBox
        Me.cboSourceShop = New System.Windows.Forms.ComboBox
        Me.lblPayment = New System.Windows.Forms.Label
        Me.lstDestinationShops = New Zenbevel.uiListControl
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
        Me.TabSTRInvLevel.SuspendLayout()
        Me.TabPgSelection.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSTRInvLevel
        '
        Me.TabSTRInvLevel.Controls.Add(Me.TabPgSelection)
        Me.TabSTRInvLevel.Location = New System.Drawing.Point(0, 0)
        Me.TabSTRInvLevel.Margin = New System.Windows.Forms.Padding(0)
        Me.TabSTRInvLevel.Name = "TabSTRInvLevel"
        Me.TabSTRInvLevel.Padding = New System.Drawing.Point(0, 0)
        Me.TabSTRInvLevel.SelectedIndex = 0
        Me.TabSTRInvLevel.Size = New System.Drawing.Size(1028, 557)
        Me.TabSTRInvLevel.TabIndex = 4
        '
        'TabPgSelection
        '
        Me.TabPgSelection.Controls.Add(Me.GroupBox1)
        Me.TabPgSelection.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSelection.Name = "TabPgSelection"
        Me.TabPgSelection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPgSelection.Size = New System.Drawing.Size(1020, 531)
        Me.TabPgSelection.TabIndex = 0
        Me.TabPgSelection.Text = "STR by Sales"
        Me.TabPgSelection.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 527)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnStep)
        Me.Panel2.Controls.Add(Me.chkIncludeSourceQty)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.cboShopPriority)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.cboSourceShopInvLevel)
        Me.Panel2.Controls.Add(Me.cboSourceShop)
        Me.Panel2.Controls.Add(Me.lblPayment)
        Me.Panel2.Controls.Add(Me.lstDestinationShops)
        Me.Panel2.Location = New System.Drawing.Point(6, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(985, 511)
        Me.Panel2.TabIndex = 0
        '
        'btnStep
        '
        Me.btnStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStep.Location = New System.Drawing.Point(779, 463)
        Me.btnStep.Name = "btnStep"
        Me.btnStep.Size = New System.Drawing.Size(201, 43)
        Me.btnStep.TabIndex = 48
        Me.btnStep.Text = "Move to Step 2"
        Me.btnStep.UseVisualStyleBackColor = True
        '
        'chkIncludeSourceQty
        '
        Me.chkIncludeSourceQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeSourceQty.Location = New System.Drawing.Point(378, 74)
        Me.chkIncludeSourceQty.Name = "chkIncludeSourceQty"
        Me.chkIncludeSourceQty.Size = New System.Drawing.Size(239, 24)
        Me.chkIncludeSourceQty.TabIndex = 14
        Me.chkIncludeSourceQty.Text = "Include Source Order Quantity"
        Me.chkIncludeSourceQty.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.dtpToDate)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.dtpFromDate)
        Me.GroupBox4.Location = New System.Drawing.Point(375, 14)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(248, 43)
        Me.GroupBox4.TabIndex = 47
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Sale Date Range"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(124, 17)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(118, 20)
        Me.dtpToDate.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "_"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(6, 17)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpFromDate.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(6, 107)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(767, 399)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(7, 19)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(754, 374)
        Me.ctrlProductSelection.TabIndex = 1
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 15)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Shop Priority"
        '
        'cboShopPriority
        '
        Me.cboShopPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShopPriority.FormattingEnabled = True
        Me.cboShopPriority.Location = New System.Drawing.Point(192, 42)
        Me.cboShopPriority.Name = "cboShopPriority"
        Me.cboShopPriority.Size = New System.Drawing.Size(149, 21)
        Me.cboShopPriority.TabIndex = 6
        Me.cboShopPriority.Tag = "IsRequired"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 15)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Source Shop Inv. Level"
        '
        'cboSourceShopInvLevel
        '
        Me.cboSourceShopInvLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSourceShopInvLevel.FormattingEnabled = True
        Me.cboSourceShopInvLevel.Location = New System.Drawing.Point(192, 74)
        Me.cboSourceShopInvLevel.Name = "cboSourceShopInvLevel"
        Me.cboSourceShopInvLevel.Size = New System.Drawing.Size(149, 21)
        Me.cboSourceShopInvLevel.TabIndex = 7
        Me.cboSourceShopInvLevel.Tag = "IsRequired"
        '
        'cboSourceShop
        '
        Me.cboSourceShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSourceShop.FormattingEnabled = True
        Me.cboSourceShop.Location = New System.Drawing.Point(192, 11)
        Me.cboSourceShop.Name = "cboSourceShop"
        Me.cboSourceShop.Size = New System.Drawing.Size(149, 21)
        Me.cboSourceShop.TabIndex = 5
        Me.cboSourceShop.Tag = "IsRequired"
        '
        'lblPayment
        '
        Me.lblPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayment.Location = New System.Drawing.Point(3, 14)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(132, 15)
        Me.lblPayment.TabIndex = 21
        Me.lblPayment.Text = "Source Shop"
        '
        'lstDestinationShops
        '
        Me.lstDestinationShops.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstDestinationShops.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstDestinationShops.BackColor = System.Drawing.Color.Transparent
        Me.lstDestinationShops.disableWhenChecked = False
        Me.lstDestinationShops.HeadingLabelName = "lblShops"
        Me.lstDestinationShops.HeadingText = "Destination Shops"
        Me.lstDestinationShops.Location = New System.Drawing.Point(779, 8)
        Me.lstDestinationShops.Name = "lstDestinationShops"
        Me.lstDestinationShops.ShopOwnerID = Nothing
        Me.lstDestinationShops.ShowAddNewButton = False
        Me.lstDestinationShops.ShowInverse = True
        Me.lstDestinationShops.ShowMagnifierButton = False
        Me.lstDestinationShops.ShowNoCheck = False
        Me.lstDestinationShops.ShowResetAllButton = False
        Me.lstDestinationShops.ShowSelectall = True
        Me.lstDestinationShops.Size = New System.Drawing.Size(201, 449)
        Me.lstDestinationShops.TabIndex = 8
        Me.lstDestinationShops.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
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
        Me.btnExit.TabIndex = 5
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 8
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 7
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 6
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 4
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 5
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 1
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmStrBySales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 740)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabSTRInvLevel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmStrBySales"
        Me.Text = "STR By Shop Sales"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabSTRInvLevel.ResumeLayout(False)
        Me.TabPgSelection.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabSTRInvLevel As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSelection As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboShopPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSourceShopInvLevel As System.Windows.Forms.ComboBox
    Friend WithEvents cboSourceShop As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents lstDestinationShops As Zenbevel.uiListControl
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
    Friend WithEvents chkIncludeSourceQty As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnStep As System.Windows.Forms.Button
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
End Class
