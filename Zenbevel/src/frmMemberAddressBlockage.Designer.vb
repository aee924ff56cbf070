<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberAddressBlockage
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
        Me.TabCustomerAddressBlockage = New System.Windows.Forms.TabControl
        Me.TabPgMemberAddBlock = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpMultipleMemberSearch = New System.Windows.Forms.GroupBox
        Me.grpExactOrNear = New System.Windows.Forms.GroupBox
        Me.optNearMatchingVal = New System.Windows.Forms.RadioButton
        Me.optExactVal = New System.Windows.Forms.RadioButton
        Me.btnMultipleSearch = New System.Windows.Forms.Button
        Me.grpSearchMemberOnBasisOf = New System.Windows.Forms.GroupBox
        Me.txtMultipleInput = New System.Windows.Forms.TextBox
        Me.optPhoneOff = New System.Windows.Forms.RadioButton
        Me.optAddress = New System.Windows.Forms.RadioButton
        Me.optPhoneRes = New System.Windows.Forms.RadioButton
        Me.optName = New System.Windows.Forms.RadioButton
        Me.grpSingleMemberSearch = New System.Windows.Forms.GroupBox
        Me.btnSingleSearch = New System.Windows.Forms.Button
        Me.grpMailingStatus = New System.Windows.Forms.GroupBox
        Me.optDontCare = New System.Windows.Forms.RadioButton
        Me.optUnBlocked = New System.Windows.Forms.RadioButton
        Me.optBlocked = New System.Windows.Forms.RadioButton
        Me.UiCtrlCustomerCode = New uiCtrlCustomerCode
        Me.lblMembershipNo = New System.Windows.Forms.Label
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
        Me.TabCustomerAddressBlockage.SuspendLayout()
        Me.TabPgMemberAddBlock.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpMultipleMemberSearch.SuspendLayout()
        Me.grpExactOrNear.SuspendLayout()
        Me.grpSearchMemberOnBasisOf.SuspendLayout()
        Me.grpSingleMemberSearch.SuspendLayout()
        Me.grpMailingStatus.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCustomerAddressBlockage
        '
        Me.TabCustomerAddressBlockage.Controls.Add(Me.TabPgMemberAddBlock)
        Me.TabCustomerAddressBlockage.Location = New System.Drawing.Point(3, 3)
        Me.TabCustomerAddressBlockage.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCustomerAddressBlockage.Name = "TabCustomerAddressBlockage"
        Me.TabCustomerAddressBlockage.Padding = New System.Drawing.Point(0, 0)
        Me.TabCustomerAddressBlockage.SelectedIndex = 0
        Me.TabCustomerAddressBlockage.Size = New System.Drawing.Size(1019, 554)
        Me.TabCustomerAddressBlockage.TabIndex = 0
        '
        'TabPgMemberAddBlock
        '
        Me.TabPgMemberAddBlock.Controls.Add(Me.GroupBox2)
        Me.TabPgMemberAddBlock.Controls.Add(Me.GroupBox1)
        Me.TabPgMemberAddBlock.Location = New System.Drawing.Point(4, 22)
        Me.TabPgMemberAddBlock.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgMemberAddBlock.Name = "TabPgMemberAddBlock"
        Me.TabPgMemberAddBlock.Size = New System.Drawing.Size(1011, 528)
        Me.TabPgMemberAddBlock.TabIndex = 0
        Me.TabPgMemberAddBlock.Text = " Block / Un-Block Customer Address"
        Me.TabPgMemberAddBlock.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(4, 181)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1001, 344)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 41)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 301)
        Me.grdAllRecords.TabIndex = 1
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 0
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpMultipleMemberSearch)
        Me.GroupBox1.Controls.Add(Me.grpSingleMemberSearch)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 175)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpMultipleMemberSearch
        '
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpExactOrNear)
        Me.grpMultipleMemberSearch.Controls.Add(Me.btnMultipleSearch)
        Me.grpMultipleMemberSearch.Controls.Add(Me.grpSearchMemberOnBasisOf)
        Me.grpMultipleMemberSearch.Location = New System.Drawing.Point(362, 13)
        Me.grpMultipleMemberSearch.Name = "grpMultipleMemberSearch"
        Me.grpMultipleMemberSearch.Size = New System.Drawing.Size(635, 155)
        Me.grpMultipleMemberSearch.TabIndex = 1
        Me.grpMultipleMemberSearch.TabStop = False
        Me.grpMultipleMemberSearch.Text = "Multiple Member Search"
        '
        'grpExactOrNear
        '
        Me.grpExactOrNear.Controls.Add(Me.optNearMatchingVal)
        Me.grpExactOrNear.Controls.Add(Me.optExactVal)
        Me.grpExactOrNear.Location = New System.Drawing.Point(371, 19)
        Me.grpExactOrNear.Name = "grpExactOrNear"
        Me.grpExactOrNear.Size = New System.Drawing.Size(255, 71)
        Me.grpExactOrNear.TabIndex = 1
        Me.grpExactOrNear.TabStop = False
        Me.grpExactOrNear.Text = "Multiple Member Search condition"
        '
        'optNearMatchingVal
        '
        Me.optNearMatchingVal.AutoSize = True
        Me.optNearMatchingVal.Location = New System.Drawing.Point(6, 40)
        Me.optNearMatchingVal.Name = "optNearMatchingVal"
        Me.optNearMatchingVal.Size = New System.Drawing.Size(145, 17)
        Me.optNearMatchingVal.TabIndex = 1
        Me.optNearMatchingVal.TabStop = True
        Me.optNearMatchingVal.Text = "Get Near Matching Value"
        Me.optNearMatchingVal.UseVisualStyleBackColor = True
        '
        'optExactVal
        '
        Me.optExactVal.AutoSize = True
        Me.optExactVal.Location = New System.Drawing.Point(6, 19)
        Me.optExactVal.Name = "optExactVal"
        Me.optExactVal.Size = New System.Drawing.Size(82, 17)
        Me.optExactVal.TabIndex = 0
        Me.optExactVal.TabStop = True
        Me.optExactVal.Text = "Exact Value"
        Me.optExactVal.UseVisualStyleBackColor = True
        '
        'btnMultipleSearch
        '
        Me.btnMultipleSearch.Location = New System.Drawing.Point(514, 116)
        Me.btnMultipleSearch.Name = "btnMultipleSearch"
        Me.btnMultipleSearch.Size = New System.Drawing.Size(112, 28)
        Me.btnMultipleSearch.TabIndex = 2
        Me.btnMultipleSearch.Tag = "HideText"
        Me.btnMultipleSearch.Text = " Search Member"
        Me.btnMultipleSearch.UseVisualStyleBackColor = True
        '
        'grpSearchMemberOnBasisOf
        '
        Me.grpSearchMemberOnBasisOf.Controls.Add(Me.txtMultipleInput)
        Me.grpSearchMemberOnBasisOf.Controls.Add(Me.optPhoneOff)
        Me.grpSearchMemberOnBasisOf.Controls.Add(Me.optAddress)
        Me.grpSearchMemberOnBasisOf.Controls.Add(Me.optPhoneRes)
        Me.grpSearchMemberOnBasisOf.Controls.Add(Me.optName)
        Me.grpSearchMemberOnBasisOf.Location = New System.Drawing.Point(8, 19)
        Me.grpSearchMemberOnBasisOf.Name = "grpSearchMemberOnBasisOf"
        Me.grpSearchMemberOnBasisOf.Size = New System.Drawing.Size(357, 122)
        Me.grpSearchMemberOnBasisOf.TabIndex = 0
        Me.grpSearchMemberOnBasisOf.TabStop = False
        Me.grpSearchMemberOnBasisOf.Text = "Search Member On the Basis Of"
        '
        'txtMultipleInput
        '
        Me.txtMultipleInput.Location = New System.Drawing.Point(93, 24)
        Me.txtMultipleInput.MaxLength = 250
        Me.txtMultipleInput.Multiline = True
        Me.txtMultipleInput.Name = "txtMultipleInput"
        Me.txtMultipleInput.Size = New System.Drawing.Size(251, 84)
        Me.txtMultipleInput.TabIndex = 4
        '
        'optPhoneOff
        '
        Me.optPhoneOff.AutoSize = True
        Me.optPhoneOff.Location = New System.Drawing.Point(6, 66)
        Me.optPhoneOff.Name = "optPhoneOff"
        Me.optPhoneOff.Size = New System.Drawing.Size(76, 17)
        Me.optPhoneOff.TabIndex = 2
        Me.optPhoneOff.TabStop = True
        Me.optPhoneOff.Text = "Phone Off."
        Me.optPhoneOff.UseVisualStyleBackColor = True
        '
        'optAddress
        '
        Me.optAddress.AutoSize = True
        Me.optAddress.Location = New System.Drawing.Point(6, 87)
        Me.optAddress.Name = "optAddress"
        Me.optAddress.Size = New System.Drawing.Size(63, 17)
        Me.optAddress.TabIndex = 3
        Me.optAddress.TabStop = True
        Me.optAddress.Text = "Address"
        Me.optAddress.UseVisualStyleBackColor = True
        '
        'optPhoneRes
        '
        Me.optPhoneRes.AutoSize = True
        Me.optPhoneRes.Location = New System.Drawing.Point(6, 46)
        Me.optPhoneRes.Name = "optPhoneRes"
        Me.optPhoneRes.Size = New System.Drawing.Size(81, 17)
        Me.optPhoneRes.TabIndex = 1
        Me.optPhoneRes.TabStop = True
        Me.optPhoneRes.Text = "Phone Res."
        Me.optPhoneRes.UseVisualStyleBackColor = True
        '
        'optName
        '
        Me.optName.AutoSize = True
        Me.optName.Location = New System.Drawing.Point(6, 24)
        Me.optName.Name = "optName"
        Me.optName.Size = New System.Drawing.Size(53, 17)
        Me.optName.TabIndex = 0
        Me.optName.TabStop = True
        Me.optName.Text = "Name"
        Me.optName.UseVisualStyleBackColor = True
        '
        'grpSingleMemberSearch
        '
        Me.grpSingleMemberSearch.Controls.Add(Me.btnSingleSearch)
        Me.grpSingleMemberSearch.Controls.Add(Me.grpMailingStatus)
        Me.grpSingleMemberSearch.Controls.Add(Me.UiCtrlCustomerCode)
        Me.grpSingleMemberSearch.Controls.Add(Me.lblMembershipNo)
        Me.grpSingleMemberSearch.Location = New System.Drawing.Point(6, 12)
        Me.grpSingleMemberSearch.Name = "grpSingleMemberSearch"
        Me.grpSingleMemberSearch.Size = New System.Drawing.Size(350, 156)
        Me.grpSingleMemberSearch.TabIndex = 0
        Me.grpSingleMemberSearch.TabStop = False
        Me.grpSingleMemberSearch.Text = "Single Member Search"
        '
        'btnSingleSearch
        '
        Me.btnSingleSearch.Location = New System.Drawing.Point(218, 114)
        Me.btnSingleSearch.Name = "btnSingleSearch"
        Me.btnSingleSearch.Size = New System.Drawing.Size(112, 28)
        Me.btnSingleSearch.TabIndex = 3
        Me.btnSingleSearch.Tag = "HideText"
        Me.btnSingleSearch.Text = " Search Member"
        Me.btnSingleSearch.UseVisualStyleBackColor = True
        '
        'grpMailingStatus
        '
        Me.grpMailingStatus.Controls.Add(Me.optDontCare)
        Me.grpMailingStatus.Controls.Add(Me.optUnBlocked)
        Me.grpMailingStatus.Controls.Add(Me.optBlocked)
        Me.grpMailingStatus.Location = New System.Drawing.Point(12, 37)
        Me.grpMailingStatus.Name = "grpMailingStatus"
        Me.grpMailingStatus.Size = New System.Drawing.Size(200, 105)
        Me.grpMailingStatus.TabIndex = 2
        Me.grpMailingStatus.TabStop = False
        Me.grpMailingStatus.Text = "Mailing Status"
        '
        'optDontCare
        '
        Me.optDontCare.AutoSize = True
        Me.optDontCare.Location = New System.Drawing.Point(19, 74)
        Me.optDontCare.Name = "optDontCare"
        Me.optDontCare.Size = New System.Drawing.Size(75, 17)
        Me.optDontCare.TabIndex = 2
        Me.optDontCare.TabStop = True
        Me.optDontCare.Text = "Don't Care"
        Me.optDontCare.UseVisualStyleBackColor = True
        '
        'optUnBlocked
        '
        Me.optUnBlocked.AutoSize = True
        Me.optUnBlocked.Location = New System.Drawing.Point(19, 51)
        Me.optUnBlocked.Name = "optUnBlocked"
        Me.optUnBlocked.Size = New System.Drawing.Size(81, 17)
        Me.optUnBlocked.TabIndex = 1
        Me.optUnBlocked.TabStop = True
        Me.optUnBlocked.Text = "Un Blocked"
        Me.optUnBlocked.UseVisualStyleBackColor = True
        '
        'optBlocked
        '
        Me.optBlocked.AutoSize = True
        Me.optBlocked.Location = New System.Drawing.Point(19, 26)
        Me.optBlocked.Name = "optBlocked"
        Me.optBlocked.Size = New System.Drawing.Size(64, 17)
        Me.optBlocked.TabIndex = 0
        Me.optBlocked.TabStop = True
        Me.optBlocked.Text = "Blocked"
        Me.optBlocked.UseVisualStyleBackColor = True
        '
        'UiCtrlCustomerCode
        '
        Me.UiCtrlCustomerCode.CustomerCreditLimit = CType(0, Long)
        Me.UiCtrlCustomerCode.CustomerID = 0
        Me.UiCtrlCustomerCode.CustomerName = Nothing
        Me.UiCtrlCustomerCode.DiscountPercentage = 0
        Me.UiCtrlCustomerCode.FilterByShopID = 0
        Me.UiCtrlCustomerCode.IsShopUser = False
        Me.UiCtrlCustomerCode.Location = New System.Drawing.Point(101, 16)
        Me.UiCtrlCustomerCode.MobilePhone = Nothing
        Me.UiCtrlCustomerCode.Name = "UiCtrlCustomerCode"
        Me.UiCtrlCustomerCode.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode.ShowAddCustomer = False
        Me.UiCtrlCustomerCode.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode.Size = New System.Drawing.Size(168, 20)
        Me.UiCtrlCustomerCode.TabIndex = 1
        Me.UiCtrlCustomerCode.Tag = "IsRequired"
        '
        'lblMembershipNo
        '
        Me.lblMembershipNo.Location = New System.Drawing.Point(9, 16)
        Me.lblMembershipNo.Name = "lblMembershipNo"
        Me.lblMembershipNo.Size = New System.Drawing.Size(94, 17)
        Me.lblMembershipNo.TabIndex = 0
        Me.lblMembershipNo.Text = "Membership No"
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
        Me.Panel1.TabIndex = 3
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 9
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
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 8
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
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 7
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
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 6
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
        Me.btnNew.TabIndex = 5
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmMemberAddressBlockage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCustomerAddressBlockage)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMemberAddressBlockage"
        Me.Tag = ""
        Me.Text = "Block / Un-Block Customer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabCustomerAddressBlockage.ResumeLayout(False)
        Me.TabPgMemberAddBlock.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpMultipleMemberSearch.ResumeLayout(False)
        Me.grpExactOrNear.ResumeLayout(False)
        Me.grpExactOrNear.PerformLayout()
        Me.grpSearchMemberOnBasisOf.ResumeLayout(False)
        Me.grpSearchMemberOnBasisOf.PerformLayout()
        Me.grpSingleMemberSearch.ResumeLayout(False)
        Me.grpMailingStatus.ResumeLayout(False)
        Me.grpMailingStatus.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabCustomerAddressBlockage As System.Windows.Forms.TabControl
    Friend WithEvents TabPgMemberAddBlock As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlCustomerCode As uiCtrlCustomerCode
    Friend WithEvents grpSingleMemberSearch As System.Windows.Forms.GroupBox
    Friend WithEvents lblMembershipNo As System.Windows.Forms.Label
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
    Friend WithEvents grpMailingStatus As System.Windows.Forms.GroupBox
    Friend WithEvents optDontCare As System.Windows.Forms.RadioButton
    Friend WithEvents optUnBlocked As System.Windows.Forms.RadioButton
    Friend WithEvents optBlocked As System.Windows.Forms.RadioButton
    Friend WithEvents grpMultipleMemberSearch As System.Windows.Forms.GroupBox
    Friend WithEvents btnMultipleSearch As System.Windows.Forms.Button
    Friend WithEvents grpSearchMemberOnBasisOf As System.Windows.Forms.GroupBox
    Friend WithEvents optAddress As System.Windows.Forms.RadioButton
    Friend WithEvents optPhoneRes As System.Windows.Forms.RadioButton
    Friend WithEvents optName As System.Windows.Forms.RadioButton
    Friend WithEvents btnSingleSearch As System.Windows.Forms.Button
    Friend WithEvents grpExactOrNear As System.Windows.Forms.GroupBox
    Friend WithEvents optNearMatchingVal As System.Windows.Forms.RadioButton
    Friend WithEvents optExactVal As System.Windows.Forms.RadioButton
    Friend WithEvents optPhoneOff As System.Windows.Forms.RadioButton
    Friend WithEvents txtMultipleInput As System.Windows.Forms.TextBox
End Class
