<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttributeSelectionHelp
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
        Me.TabAttributeHelp = New System.Windows.Forms.TabControl
        Me.TabPgAdvance = New System.Windows.Forms.TabPage
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TabPgOther = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkDateCreation = New System.Windows.Forms.CheckBox
        Me.txtPieces = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpPrice = New System.Windows.Forms.GroupBox
        Me.txtToPrice = New System.Windows.Forms.TextBox
        Me.lblToPrice = New System.Windows.Forms.Label
        Me.txtFromPrice = New System.Windows.Forms.TextBox
        Me.lblFromPrice = New System.Windows.Forms.Label
        Me.grpProduct = New System.Windows.Forms.GroupBox
        Me.rdbAll = New System.Windows.Forms.RadioButton
        Me.rdbDeactivated = New System.Windows.Forms.RadioButton
        Me.rdbActivated = New System.Windows.Forms.RadioButton
        Me.grpDateCreation = New System.Windows.Forms.GroupBox
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.grdResult = New Janus.Windows.GridEX.GridEX
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnExecute = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.lstProductVar1 = New Zenbevel.uiListControl
        Me.lstProductGroup = New Zenbevel.uiListControl
        Me.lstSubCategory = New Zenbevel.uiListControl
        Me.lstCategory = New Zenbevel.uiListControl
        Me.lstProductVar3 = New Zenbevel.uiListControl
        Me.lstProductVar5 = New Zenbevel.uiListControl
        Me.lstProductVar4 = New Zenbevel.uiListControl
        Me.lstProductVar2 = New Zenbevel.uiListControl
        Me.lstAcquireType = New Zenbevel.uiListControl
        Me.lstManufacturer = New Zenbevel.uiListControl
        Me.lstDesign = New Zenbevel.uiListControl
        Me.lstCalSeason = New Zenbevel.uiListControl
        Me.lstSupplier = New Zenbevel.uiListControl
        Me.lstPurchaseType = New Zenbevel.uiListControl
        Me.grdResultBar = New Zenbevel.uiCtrlGridBar
        Me.TabAttributeHelp.SuspendLayout()
        Me.TabPgAdvance.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPgOther.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpPrice.SuspendLayout()
        Me.grpProduct.SuspendLayout()
        Me.grpDateCreation.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        CType(Me.grdResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabAttributeHelp
        '
        Me.TabAttributeHelp.Controls.Add(Me.TabPgAdvance)
        Me.TabAttributeHelp.Controls.Add(Me.TabPgOther)
        Me.TabAttributeHelp.Controls.Add(Me.TabPgResult)
        Me.TabAttributeHelp.Location = New System.Drawing.Point(0, 0)
        Me.TabAttributeHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.TabAttributeHelp.Name = "TabAttributeHelp"
        Me.TabAttributeHelp.Padding = New System.Drawing.Point(0, 0)
        Me.TabAttributeHelp.SelectedIndex = 0
        Me.TabAttributeHelp.Size = New System.Drawing.Size(654, 505)
        Me.TabAttributeHelp.TabIndex = 0
        '
        'TabPgAdvance
        '
        Me.TabPgAdvance.Controls.Add(Me.Panel4)
        Me.TabPgAdvance.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAdvance.Name = "TabPgAdvance"
        Me.TabPgAdvance.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgAdvance.Size = New System.Drawing.Size(646, 479)
        Me.TabPgAdvance.TabIndex = 0
        Me.TabPgAdvance.Text = "Advance"
        Me.TabPgAdvance.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lstProductVar1)
        Me.Panel4.Controls.Add(Me.lstProductGroup)
        Me.Panel4.Controls.Add(Me.lstSubCategory)
        Me.Panel4.Controls.Add(Me.lstCategory)
        Me.Panel4.Controls.Add(Me.lstProductVar3)
        Me.Panel4.Controls.Add(Me.lstProductVar5)
        Me.Panel4.Controls.Add(Me.lstProductVar4)
        Me.Panel4.Controls.Add(Me.lstProductVar2)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(646, 479)
        Me.Panel4.TabIndex = 11
        '
        'TabPgOther
        '
        Me.TabPgOther.Controls.Add(Me.Panel5)
        Me.TabPgOther.Location = New System.Drawing.Point(4, 22)
        Me.TabPgOther.Name = "TabPgOther"
        Me.TabPgOther.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgOther.Size = New System.Drawing.Size(646, 479)
        Me.TabPgOther.TabIndex = 1
        Me.TabPgOther.Text = "Other"
        Me.TabPgOther.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Panel1)
        Me.Panel5.Controls.Add(Me.lstAcquireType)
        Me.Panel5.Controls.Add(Me.lstManufacturer)
        Me.Panel5.Controls.Add(Me.lstDesign)
        Me.Panel5.Controls.Add(Me.lstCalSeason)
        Me.Panel5.Controls.Add(Me.lstSupplier)
        Me.Panel5.Controls.Add(Me.lstPurchaseType)
        Me.Panel5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(646, 476)
        Me.Panel5.TabIndex = 12
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkDateCreation)
        Me.Panel1.Controls.Add(Me.txtPieces)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.grpPrice)
        Me.Panel1.Controls.Add(Me.grpProduct)
        Me.Panel1.Controls.Add(Me.grpDateCreation)
        Me.Panel1.Location = New System.Drawing.Point(327, 237)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(315, 171)
        Me.Panel1.TabIndex = 74
        '
        'chkDateCreation
        '
        Me.chkDateCreation.AutoSize = True
        Me.chkDateCreation.Location = New System.Drawing.Point(292, 5)
        Me.chkDateCreation.Name = "chkDateCreation"
        Me.chkDateCreation.Size = New System.Drawing.Size(15, 14)
        Me.chkDateCreation.TabIndex = 19
        Me.chkDateCreation.UseVisualStyleBackColor = True
        '
        'txtPieces
        '
        Me.txtPieces.Location = New System.Drawing.Point(100, 106)
        Me.txtPieces.Name = "txtPieces"
        Me.txtPieces.Size = New System.Drawing.Size(138, 20)
        Me.txtPieces.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 15)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "No of Pieces"
        '
        'grpPrice
        '
        Me.grpPrice.Controls.Add(Me.txtToPrice)
        Me.grpPrice.Controls.Add(Me.lblToPrice)
        Me.grpPrice.Controls.Add(Me.txtFromPrice)
        Me.grpPrice.Controls.Add(Me.lblFromPrice)
        Me.grpPrice.Location = New System.Drawing.Point(3, 129)
        Me.grpPrice.Name = "grpPrice"
        Me.grpPrice.Size = New System.Drawing.Size(311, 37)
        Me.grpPrice.TabIndex = 14
        Me.grpPrice.TabStop = False
        Me.grpPrice.Text = "Prices"
        '
        'txtToPrice
        '
        Me.txtToPrice.Location = New System.Drawing.Point(215, 13)
        Me.txtToPrice.Name = "txtToPrice"
        Me.txtToPrice.Size = New System.Drawing.Size(93, 20)
        Me.txtToPrice.TabIndex = 19
        '
        'lblToPrice
        '
        Me.lblToPrice.Location = New System.Drawing.Point(163, 16)
        Me.lblToPrice.Name = "lblToPrice"
        Me.lblToPrice.Size = New System.Drawing.Size(42, 15)
        Me.lblToPrice.TabIndex = 18
        Me.lblToPrice.Text = "To"
        '
        'txtFromPrice
        '
        Me.txtFromPrice.Location = New System.Drawing.Point(62, 13)
        Me.txtFromPrice.Name = "txtFromPrice"
        Me.txtFromPrice.Size = New System.Drawing.Size(93, 20)
        Me.txtFromPrice.TabIndex = 17
        '
        'lblFromPrice
        '
        Me.lblFromPrice.Location = New System.Drawing.Point(6, 16)
        Me.lblFromPrice.Name = "lblFromPrice"
        Me.lblFromPrice.Size = New System.Drawing.Size(50, 15)
        Me.lblFromPrice.TabIndex = 16
        Me.lblFromPrice.Text = "From"
        '
        'grpProduct
        '
        Me.grpProduct.Controls.Add(Me.rdbAll)
        Me.grpProduct.Controls.Add(Me.rdbDeactivated)
        Me.grpProduct.Controls.Add(Me.rdbActivated)
        Me.grpProduct.Location = New System.Drawing.Point(3, 66)
        Me.grpProduct.Name = "grpProduct"
        Me.grpProduct.Size = New System.Drawing.Size(311, 37)
        Me.grpProduct.TabIndex = 13
        Me.grpProduct.TabStop = False
        Me.grpProduct.Text = "Product"
        '
        'rdbAll
        '
        Me.rdbAll.AutoSize = True
        Me.rdbAll.Location = New System.Drawing.Point(199, 12)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(36, 17)
        Me.rdbAll.TabIndex = 3
        Me.rdbAll.Text = "All"
        Me.rdbAll.UseVisualStyleBackColor = True
        '
        'rdbDeactivated
        '
        Me.rdbDeactivated.AutoSize = True
        Me.rdbDeactivated.Location = New System.Drawing.Point(90, 12)
        Me.rdbDeactivated.Name = "rdbDeactivated"
        Me.rdbDeactivated.Size = New System.Drawing.Size(83, 17)
        Me.rdbDeactivated.TabIndex = 2
        Me.rdbDeactivated.Text = "Deactivated"
        Me.rdbDeactivated.UseVisualStyleBackColor = True
        '
        'rdbActivated
        '
        Me.rdbActivated.AutoSize = True
        Me.rdbActivated.Location = New System.Drawing.Point(6, 12)
        Me.rdbActivated.Name = "rdbActivated"
        Me.rdbActivated.Size = New System.Drawing.Size(70, 17)
        Me.rdbActivated.TabIndex = 1
        Me.rdbActivated.Text = "Activated"
        Me.rdbActivated.UseVisualStyleBackColor = True
        '
        'grpDateCreation
        '
        Me.grpDateCreation.Controls.Add(Me.dtpToDate)
        Me.grpDateCreation.Controls.Add(Me.lblToDate)
        Me.grpDateCreation.Controls.Add(Me.dtpFromDate)
        Me.grpDateCreation.Controls.Add(Me.lblFromDate)
        Me.grpDateCreation.Enabled = False
        Me.grpDateCreation.Location = New System.Drawing.Point(3, 17)
        Me.grpDateCreation.Name = "grpDateCreation"
        Me.grpDateCreation.Size = New System.Drawing.Size(311, 45)
        Me.grpDateCreation.TabIndex = 0
        Me.grpDateCreation.TabStop = False
        Me.grpDateCreation.Text = "Date Creation"
        '
        'dtpToDate
        '
        Me.dtpToDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(216, 15)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(93, 20)
        Me.dtpToDate.TabIndex = 18
        '
        'lblToDate
        '
        Me.lblToDate.Location = New System.Drawing.Point(160, 19)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(50, 15)
        Me.lblToDate.TabIndex = 17
        Me.lblToDate.Text = "To"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(62, 15)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(93, 20)
        Me.dtpFromDate.TabIndex = 16
        '
        'lblFromDate
        '
        Me.lblFromDate.Location = New System.Drawing.Point(6, 19)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(50, 15)
        Me.lblFromDate.TabIndex = 15
        Me.lblFromDate.Text = "From"
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.grdResultBar)
        Me.TabPgResult.Controls.Add(Me.grdResult)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Size = New System.Drawing.Size(646, 479)
        Me.TabPgResult.TabIndex = 2
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
        '
        'grdResult
        '
        Me.grdResult.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdResult.AlternatingColors = True
        Me.grdResult.GroupByBoxVisible = False
        Me.grdResult.Location = New System.Drawing.Point(3, 30)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.RecordNavigator = True
        Me.grdResult.Size = New System.Drawing.Size(640, 449)
        Me.grdResult.TabIndex = 0
        Me.grdResult.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.Control
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnExecute)
        Me.Panel7.Controls.Add(Me.btnExit)
        Me.Panel7.Location = New System.Drawing.Point(1, 507)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(650, 58)
        Me.Panel7.TabIndex = 15
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(2, 5)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(48, 48)
        Me.btnExecute.TabIndex = 74
        Me.btnExecute.Tag = "HideText"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnExit.Location = New System.Drawing.Point(597, 5)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 75
        Me.btnExit.Tag = "HideText"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lstProductVar1
        '
        Me.lstProductVar1.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar1.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar1.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar1.disableWhenChecked = False
        Me.lstProductVar1.HeadingLabelName = Nothing
        Me.lstProductVar1.HeadingText = "Product Var 1"
        Me.lstProductVar1.Location = New System.Drawing.Point(488, 3)
        Me.lstProductVar1.Name = "lstProductVar1"
        Me.lstProductVar1.ShopOwnerID = Nothing
        Me.lstProductVar1.ShowAddNewButton = False
        Me.lstProductVar1.ShowInverse = True
        Me.lstProductVar1.ShowMagnifierButton = False
        Me.lstProductVar1.ShowNoCheck = False
        Me.lstProductVar1.ShowResetAllButton = False
        Me.lstProductVar1.ShowSelectall = True
        Me.lstProductVar1.Size = New System.Drawing.Size(157, 214)
        Me.lstProductVar1.TabIndex = 69
        Me.lstProductVar1.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductGroup
        '
        Me.lstProductGroup.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductGroup.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductGroup.BackColor = System.Drawing.Color.Transparent
        Me.lstProductGroup.disableWhenChecked = False
        Me.lstProductGroup.HeadingLabelName = "lblHeading"
        Me.lstProductGroup.HeadingText = "Product Group"
        Me.lstProductGroup.Location = New System.Drawing.Point(329, 3)
        Me.lstProductGroup.Name = "lstProductGroup"
        Me.lstProductGroup.ShopOwnerID = Nothing
        Me.lstProductGroup.ShowAddNewButton = False
        Me.lstProductGroup.ShowInverse = True
        Me.lstProductGroup.ShowMagnifierButton = False
        Me.lstProductGroup.ShowNoCheck = False
        Me.lstProductGroup.ShowResetAllButton = False
        Me.lstProductGroup.ShowSelectall = True
        Me.lstProductGroup.Size = New System.Drawing.Size(157, 214)
        Me.lstProductGroup.TabIndex = 68
        Me.lstProductGroup.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstSubCategory
        '
        Me.lstSubCategory.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSubCategory.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSubCategory.BackColor = System.Drawing.Color.Transparent
        Me.lstSubCategory.disableWhenChecked = False
        Me.lstSubCategory.HeadingLabelName = "lblHeading"
        Me.lstSubCategory.HeadingText = "Sub Category"
        Me.lstSubCategory.Location = New System.Drawing.Point(166, 3)
        Me.lstSubCategory.Name = "lstSubCategory"
        Me.lstSubCategory.ShopOwnerID = Nothing
        Me.lstSubCategory.ShowAddNewButton = False
        Me.lstSubCategory.ShowInverse = True
        Me.lstSubCategory.ShowMagnifierButton = False
        Me.lstSubCategory.ShowNoCheck = False
        Me.lstSubCategory.ShowResetAllButton = False
        Me.lstSubCategory.ShowSelectall = True
        Me.lstSubCategory.Size = New System.Drawing.Size(157, 214)
        Me.lstSubCategory.TabIndex = 67
        Me.lstSubCategory.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCategory
        '
        Me.lstCategory.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCategory.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCategory.BackColor = System.Drawing.Color.Transparent
        Me.lstCategory.disableWhenChecked = False
        Me.lstCategory.HeadingLabelName = "lblHeading"
        Me.lstCategory.HeadingText = "Category"
        Me.lstCategory.Location = New System.Drawing.Point(3, 3)
        Me.lstCategory.Name = "lstCategory"
        Me.lstCategory.ShopOwnerID = Nothing
        Me.lstCategory.ShowAddNewButton = False
        Me.lstCategory.ShowInverse = True
        Me.lstCategory.ShowMagnifierButton = False
        Me.lstCategory.ShowNoCheck = False
        Me.lstCategory.ShowResetAllButton = False
        Me.lstCategory.ShowSelectall = True
        Me.lstCategory.Size = New System.Drawing.Size(157, 214)
        Me.lstCategory.TabIndex = 66
        Me.lstCategory.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductVar3
        '
        Me.lstProductVar3.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar3.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar3.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar3.disableWhenChecked = False
        Me.lstProductVar3.HeadingLabelName = Nothing
        Me.lstProductVar3.HeadingText = "Product Var 3"
        Me.lstProductVar3.Location = New System.Drawing.Point(488, 223)
        Me.lstProductVar3.Name = "lstProductVar3"
        Me.lstProductVar3.ShopOwnerID = Nothing
        Me.lstProductVar3.ShowAddNewButton = False
        Me.lstProductVar3.ShowInverse = True
        Me.lstProductVar3.ShowMagnifierButton = False
        Me.lstProductVar3.ShowNoCheck = False
        Me.lstProductVar3.ShowResetAllButton = False
        Me.lstProductVar3.ShowSelectall = True
        Me.lstProductVar3.Size = New System.Drawing.Size(157, 231)
        Me.lstProductVar3.TabIndex = 73
        Me.lstProductVar3.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductVar5
        '
        Me.lstProductVar5.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar5.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar5.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar5.disableWhenChecked = False
        Me.lstProductVar5.HeadingLabelName = Nothing
        Me.lstProductVar5.HeadingText = "Product Var 5"
        Me.lstProductVar5.Location = New System.Drawing.Point(329, 223)
        Me.lstProductVar5.Name = "lstProductVar5"
        Me.lstProductVar5.ShopOwnerID = Nothing
        Me.lstProductVar5.ShowAddNewButton = False
        Me.lstProductVar5.ShowInverse = True
        Me.lstProductVar5.ShowMagnifierButton = False
        Me.lstProductVar5.ShowNoCheck = False
        Me.lstProductVar5.ShowResetAllButton = False
        Me.lstProductVar5.ShowSelectall = True
        Me.lstProductVar5.Size = New System.Drawing.Size(157, 231)
        Me.lstProductVar5.TabIndex = 72
        Me.lstProductVar5.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductVar4
        '
        Me.lstProductVar4.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar4.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar4.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar4.disableWhenChecked = False
        Me.lstProductVar4.HeadingLabelName = Nothing
        Me.lstProductVar4.HeadingText = "Product Var 4"
        Me.lstProductVar4.Location = New System.Drawing.Point(166, 223)
        Me.lstProductVar4.Name = "lstProductVar4"
        Me.lstProductVar4.ShopOwnerID = Nothing
        Me.lstProductVar4.ShowAddNewButton = False
        Me.lstProductVar4.ShowInverse = True
        Me.lstProductVar4.ShowMagnifierButton = False
        Me.lstProductVar4.ShowNoCheck = False
        Me.lstProductVar4.ShowResetAllButton = False
        Me.lstProductVar4.ShowSelectall = True
        Me.lstProductVar4.Size = New System.Drawing.Size(157, 231)
        Me.lstProductVar4.TabIndex = 71
        Me.lstProductVar4.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstProductVar2
        '
        Me.lstProductVar2.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstProductVar2.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstProductVar2.BackColor = System.Drawing.Color.Transparent
        Me.lstProductVar2.disableWhenChecked = False
        Me.lstProductVar2.HeadingLabelName = Nothing
        Me.lstProductVar2.HeadingText = "Product Var 2"
        Me.lstProductVar2.Location = New System.Drawing.Point(3, 223)
        Me.lstProductVar2.Name = "lstProductVar2"
        Me.lstProductVar2.ShopOwnerID = Nothing
        Me.lstProductVar2.ShowAddNewButton = False
        Me.lstProductVar2.ShowInverse = True
        Me.lstProductVar2.ShowMagnifierButton = False
        Me.lstProductVar2.ShowNoCheck = False
        Me.lstProductVar2.ShowResetAllButton = False
        Me.lstProductVar2.ShowSelectall = True
        Me.lstProductVar2.Size = New System.Drawing.Size(157, 231)
        Me.lstProductVar2.TabIndex = 70
        Me.lstProductVar2.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstAcquireType
        '
        Me.lstAcquireType.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstAcquireType.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstAcquireType.BackColor = System.Drawing.Color.Transparent
        Me.lstAcquireType.disableWhenChecked = False
        Me.lstAcquireType.HeadingLabelName = "lblHeading"
        Me.lstAcquireType.HeadingText = "Acquire Type"
        Me.lstAcquireType.Location = New System.Drawing.Point(329, 3)
        Me.lstAcquireType.Name = "lstAcquireType"
        Me.lstAcquireType.ShopOwnerID = Nothing
        Me.lstAcquireType.ShowAddNewButton = False
        Me.lstAcquireType.ShowInverse = True
        Me.lstAcquireType.ShowMagnifierButton = False
        Me.lstAcquireType.ShowNoCheck = False
        Me.lstAcquireType.ShowResetAllButton = False
        Me.lstAcquireType.ShowSelectall = True
        Me.lstAcquireType.Size = New System.Drawing.Size(157, 218)
        Me.lstAcquireType.TabIndex = 73
        Me.lstAcquireType.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstManufacturer
        '
        Me.lstManufacturer.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstManufacturer.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstManufacturer.BackColor = System.Drawing.Color.Transparent
        Me.lstManufacturer.disableWhenChecked = False
        Me.lstManufacturer.HeadingLabelName = "lblHeading"
        Me.lstManufacturer.HeadingText = "Manufactured"
        Me.lstManufacturer.Location = New System.Drawing.Point(488, 3)
        Me.lstManufacturer.Name = "lstManufacturer"
        Me.lstManufacturer.ShopOwnerID = Nothing
        Me.lstManufacturer.ShowAddNewButton = False
        Me.lstManufacturer.ShowInverse = True
        Me.lstManufacturer.ShowMagnifierButton = False
        Me.lstManufacturer.ShowNoCheck = False
        Me.lstManufacturer.ShowResetAllButton = False
        Me.lstManufacturer.ShowSelectall = True
        Me.lstManufacturer.Size = New System.Drawing.Size(157, 218)
        Me.lstManufacturer.TabIndex = 72
        Me.lstManufacturer.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstDesign
        '
        Me.lstDesign.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstDesign.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstDesign.BackColor = System.Drawing.Color.Transparent
        Me.lstDesign.disableWhenChecked = False
        Me.lstDesign.HeadingLabelName = "lblHeading"
        Me.lstDesign.HeadingText = "Design"
        Me.lstDesign.Location = New System.Drawing.Point(3, 223)
        Me.lstDesign.Name = "lstDesign"
        Me.lstDesign.ShopOwnerID = Nothing
        Me.lstDesign.ShowAddNewButton = False
        Me.lstDesign.ShowInverse = True
        Me.lstDesign.ShowMagnifierButton = False
        Me.lstDesign.ShowNoCheck = False
        Me.lstDesign.ShowResetAllButton = False
        Me.lstDesign.ShowSelectall = True
        Me.lstDesign.Size = New System.Drawing.Size(157, 185)
        Me.lstDesign.TabIndex = 71
        Me.lstDesign.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCalSeason
        '
        Me.lstCalSeason.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCalSeason.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCalSeason.BackColor = System.Drawing.Color.Transparent
        Me.lstCalSeason.disableWhenChecked = False
        Me.lstCalSeason.HeadingLabelName = "lblHeading"
        Me.lstCalSeason.HeadingText = "Cal. Season"
        Me.lstCalSeason.Location = New System.Drawing.Point(166, 223)
        Me.lstCalSeason.Name = "lstCalSeason"
        Me.lstCalSeason.ShopOwnerID = Nothing
        Me.lstCalSeason.ShowAddNewButton = False
        Me.lstCalSeason.ShowInverse = True
        Me.lstCalSeason.ShowMagnifierButton = False
        Me.lstCalSeason.ShowNoCheck = False
        Me.lstCalSeason.ShowResetAllButton = False
        Me.lstCalSeason.ShowSelectall = True
        Me.lstCalSeason.Size = New System.Drawing.Size(157, 185)
        Me.lstCalSeason.TabIndex = 69
        Me.lstCalSeason.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstSupplier
        '
        Me.lstSupplier.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSupplier.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSupplier.BackColor = System.Drawing.Color.Transparent
        Me.lstSupplier.disableWhenChecked = False
        Me.lstSupplier.HeadingLabelName = "lblHeading"
        Me.lstSupplier.HeadingText = "Supplier"
        Me.lstSupplier.Location = New System.Drawing.Point(164, 3)
        Me.lstSupplier.Name = "lstSupplier"
        Me.lstSupplier.ShopOwnerID = Nothing
        Me.lstSupplier.ShowAddNewButton = False
        Me.lstSupplier.ShowInverse = True
        Me.lstSupplier.ShowMagnifierButton = False
        Me.lstSupplier.ShowNoCheck = False
        Me.lstSupplier.ShowResetAllButton = False
        Me.lstSupplier.ShowSelectall = True
        Me.lstSupplier.Size = New System.Drawing.Size(157, 218)
        Me.lstSupplier.TabIndex = 68
        Me.lstSupplier.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstPurchaseType
        '
        Me.lstPurchaseType.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstPurchaseType.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstPurchaseType.BackColor = System.Drawing.Color.Transparent
        Me.lstPurchaseType.disableWhenChecked = False
        Me.lstPurchaseType.HeadingLabelName = "lblHeading"
        Me.lstPurchaseType.HeadingText = "Purchase Type"
        Me.lstPurchaseType.Location = New System.Drawing.Point(3, 3)
        Me.lstPurchaseType.Name = "lstPurchaseType"
        Me.lstPurchaseType.ShopOwnerID = Nothing
        Me.lstPurchaseType.ShowAddNewButton = False
        Me.lstPurchaseType.ShowInverse = True
        Me.lstPurchaseType.ShowMagnifierButton = False
        Me.lstPurchaseType.ShowNoCheck = False
        Me.lstPurchaseType.ShowResetAllButton = False
        Me.lstPurchaseType.ShowSelectall = True
        Me.lstPurchaseType.Size = New System.Drawing.Size(157, 218)
        Me.lstPurchaseType.TabIndex = 67
        Me.lstPurchaseType.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grdResultBar
        '
        Me.grdResultBar.Location = New System.Drawing.Point(3, 3)
        Me.grdResultBar.MyGrid = Me.grdResult
        Me.grdResultBar.Name = "grdResultBar"
        Me.grdResultBar.Size = New System.Drawing.Size(644, 25)
        Me.grdResultBar.TabIndex = 1
        '
        'frmAttributeSelectionHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 567)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.TabAttributeHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAttributeSelectionHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Product Selection Form "
        Me.TabAttributeHelp.ResumeLayout(False)
        Me.TabPgAdvance.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPgOther.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpPrice.ResumeLayout(False)
        Me.grpPrice.PerformLayout()
        Me.grpProduct.ResumeLayout(False)
        Me.grpProduct.PerformLayout()
        Me.grpDateCreation.ResumeLayout(False)
        Me.TabPgResult.ResumeLayout(False)
        CType(Me.grdResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabAttributeHelp As System.Windows.Forms.TabControl
    Friend WithEvents TabPgAdvance As System.Windows.Forms.TabPage
    Friend WithEvents TabPgOther As System.Windows.Forms.TabPage
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lstProductVar1 As Zenbevel.uiListControl
    Friend WithEvents lstProductGroup As Zenbevel.uiListControl
    Friend WithEvents lstSubCategory As Zenbevel.uiListControl
    Friend WithEvents lstCategory As Zenbevel.uiListControl
    Friend WithEvents lstProductVar3 As Zenbevel.uiListControl
    Friend WithEvents lstProductVar5 As Zenbevel.uiListControl
    Friend WithEvents lstProductVar4 As Zenbevel.uiListControl
    Friend WithEvents lstProductVar2 As Zenbevel.uiListControl
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpPrice As System.Windows.Forms.GroupBox
    Friend WithEvents grpProduct As System.Windows.Forms.GroupBox
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDeactivated As System.Windows.Forms.RadioButton
    Friend WithEvents rdbActivated As System.Windows.Forms.RadioButton
    Friend WithEvents grpDateCreation As System.Windows.Forms.GroupBox
    Friend WithEvents lstAcquireType As Zenbevel.uiListControl
    Friend WithEvents lstManufacturer As Zenbevel.uiListControl
    Friend WithEvents lstDesign As Zenbevel.uiListControl
    Friend WithEvents lstCalSeason As Zenbevel.uiListControl
    Friend WithEvents lstSupplier As Zenbevel.uiListControl
    Friend WithEvents lstPurchaseType As Zenbevel.uiListControl
    Friend WithEvents grdResult As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFromPrice As System.Windows.Forms.Label
    Friend WithEvents txtToPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblToPrice As System.Windows.Forms.Label
    Friend WithEvents txtFromPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtPieces As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grdResultBar As Zenbevel.uiCtrlGridBar
    Friend WithEvents chkDateCreation As System.Windows.Forms.CheckBox

End Class
