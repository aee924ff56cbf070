<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembershipLetters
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
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCoupansPrint = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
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
        Me.TabMemberLettersPrinting = New System.Windows.Forms.TabControl
        Me.TabPgCustomerCardPrint = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.grpShops = New System.Windows.Forms.GroupBox
        Me.lstShopInfo = New Zenbevel.uiListControl
        Me.grpAreas = New System.Windows.Forms.GroupBox
        Me.lstAreas = New Zenbevel.uiListControl
        Me.grpCitiies1 = New System.Windows.Forms.GroupBox
        Me.lstCities = New Zenbevel.uiListControl
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpAddressLabels = New System.Windows.Forms.GroupBox
        Me.optMailingLabels = New System.Windows.Forms.RadioButton
        Me.optLetter = New System.Windows.Forms.RadioButton
        Me.grpTerExp = New System.Windows.Forms.GroupBox
        Me.optActive = New System.Windows.Forms.RadioButton
        Me.optExpired = New System.Windows.Forms.RadioButton
        Me.optTerminated = New System.Windows.Forms.RadioButton
        Me.optAll = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabMemberLettersPrinting.SuspendLayout()
        Me.TabPgCustomerCardPrint.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpShops.SuspendLayout()
        Me.grpAreas.SuspendLayout()
        Me.grpCitiies1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpAddressLabels.SuspendLayout()
        Me.grpTerExp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCoupansPrint)
        Me.Panel1.Controls.Add(Me.btnPrint)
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
        Me.Panel1.TabIndex = 2
        '
        'btnCoupansPrint
        '
        Me.btnCoupansPrint.Location = New System.Drawing.Point(702, 0)
        Me.btnCoupansPrint.Name = "btnCoupansPrint"
        Me.btnCoupansPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnCoupansPrint.TabIndex = 0
        Me.btnCoupansPrint.Tag = "HideText"
        Me.ToolTip1.SetToolTip(Me.btnCoupansPrint, "Discount Coupans Printing")
        Me.btnCoupansPrint.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(619, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 2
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
        Me.btnCancel.TabIndex = 4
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
        Me.btnUpdate.TabIndex = 0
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
        Me.btnSave.TabIndex = 1
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 2
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'TabMemberLettersPrinting
        '
        Me.TabMemberLettersPrinting.Controls.Add(Me.TabPgCustomerCardPrint)
        Me.TabMemberLettersPrinting.Location = New System.Drawing.Point(2, 1)
        Me.TabMemberLettersPrinting.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMemberLettersPrinting.Name = "TabMemberLettersPrinting"
        Me.TabMemberLettersPrinting.Padding = New System.Drawing.Point(0, 0)
        Me.TabMemberLettersPrinting.SelectedIndex = 0
        Me.TabMemberLettersPrinting.Size = New System.Drawing.Size(1021, 555)
        Me.TabMemberLettersPrinting.TabIndex = 0
        '
        'TabPgCustomerCardPrint
        '
        Me.TabPgCustomerCardPrint.Controls.Add(Me.GroupBox3)
        Me.TabPgCustomerCardPrint.Controls.Add(Me.GroupBox2)
        Me.TabPgCustomerCardPrint.Controls.Add(Me.GroupBox1)
        Me.TabPgCustomerCardPrint.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerCardPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerCardPrint.Name = "TabPgCustomerCardPrint"
        Me.TabPgCustomerCardPrint.Size = New System.Drawing.Size(1013, 529)
        Me.TabPgCustomerCardPrint.TabIndex = 0
        Me.TabPgCustomerCardPrint.Text = "Customer Letter Printing"
        Me.TabPgCustomerCardPrint.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grpShops)
        Me.GroupBox3.Controls.Add(Me.grpAreas)
        Me.GroupBox3.Controls.Add(Me.grpCitiies1)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(754, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(254, 518)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        '
        'grpShops
        '
        Me.grpShops.Controls.Add(Me.lstShopInfo)
        Me.grpShops.Location = New System.Drawing.Point(6, 9)
        Me.grpShops.Name = "grpShops"
        Me.grpShops.Size = New System.Drawing.Size(244, 182)
        Me.grpShops.TabIndex = 0
        Me.grpShops.TabStop = False
        Me.grpShops.Text = "Shops"
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(9, 13)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = False
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = False
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(230, 166)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpAreas
        '
        Me.grpAreas.Controls.Add(Me.lstAreas)
        Me.grpAreas.Location = New System.Drawing.Point(6, 355)
        Me.grpAreas.Name = "grpAreas"
        Me.grpAreas.Size = New System.Drawing.Size(244, 154)
        Me.grpAreas.TabIndex = 2
        Me.grpAreas.TabStop = False
        Me.grpAreas.Text = "Areas"
        '
        'lstAreas
        '
        Me.lstAreas.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstAreas.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstAreas.BackColor = System.Drawing.Color.Transparent
        Me.lstAreas.disableWhenChecked = False
        Me.lstAreas.HeadingLabelName = Nothing
        Me.lstAreas.HeadingText = "Areas"
        Me.lstAreas.Location = New System.Drawing.Point(8, 12)
        Me.lstAreas.Name = "lstAreas"
        Me.lstAreas.ShopOwnerID = Nothing
        Me.lstAreas.ShowAddNewButton = False
        Me.lstAreas.ShowInverse = True
        Me.lstAreas.ShowMagnifierButton = False
        Me.lstAreas.ShowNoCheck = False
        Me.lstAreas.ShowResetAllButton = False
        Me.lstAreas.ShowSelectall = True
        Me.lstAreas.Size = New System.Drawing.Size(232, 137)
        Me.lstAreas.TabIndex = 0
        Me.lstAreas.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'grpCitiies1
        '
        Me.grpCitiies1.Controls.Add(Me.lstCities)
        Me.grpCitiies1.Location = New System.Drawing.Point(7, 191)
        Me.grpCitiies1.Name = "grpCitiies1"
        Me.grpCitiies1.Size = New System.Drawing.Size(244, 159)
        Me.grpCitiies1.TabIndex = 1
        Me.grpCitiies1.TabStop = False
        Me.grpCitiies1.Text = "Cities"
        '
        'lstCities
        '
        Me.lstCities.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCities.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCities.BackColor = System.Drawing.Color.Transparent
        Me.lstCities.disableWhenChecked = False
        Me.lstCities.HeadingLabelName = Nothing
        Me.lstCities.HeadingText = "Cities"
        Me.lstCities.Location = New System.Drawing.Point(6, 13)
        Me.lstCities.Name = "lstCities"
        Me.lstCities.ShopOwnerID = Nothing
        Me.lstCities.ShowAddNewButton = False
        Me.lstCities.ShowInverse = True
        Me.lstCities.ShowMagnifierButton = False
        Me.lstCities.ShowNoCheck = False
        Me.lstCities.ShowResetAllButton = False
        Me.lstCities.ShowSelectall = True
        Me.lstCities.Size = New System.Drawing.Size(233, 140)
        Me.lstCities.TabIndex = 0
        Me.lstCities.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(750, 469)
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
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.grdAllRecords.Location = New System.Drawing.Point(10, 41)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(733, 423)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlToControl
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(732, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpAddressLabels)
        Me.GroupBox1.Controls.Add(Me.grpTerExp)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(750, 50)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'grpAddressLabels
        '
        Me.grpAddressLabels.Controls.Add(Me.optMailingLabels)
        Me.grpAddressLabels.Controls.Add(Me.optLetter)
        Me.grpAddressLabels.Location = New System.Drawing.Point(386, 10)
        Me.grpAddressLabels.Name = "grpAddressLabels"
        Me.grpAddressLabels.Size = New System.Drawing.Size(356, 34)
        Me.grpAddressLabels.TabIndex = 1
        Me.grpAddressLabels.TabStop = False
        '
        'optMailingLabels
        '
        Me.optMailingLabels.AutoSize = True
        Me.optMailingLabels.Location = New System.Drawing.Point(227, 12)
        Me.optMailingLabels.Name = "optMailingLabels"
        Me.optMailingLabels.Size = New System.Drawing.Size(92, 17)
        Me.optMailingLabels.TabIndex = 1
        Me.optMailingLabels.TabStop = True
        Me.optMailingLabels.Text = "Mailing Labels"
        Me.optMailingLabels.UseVisualStyleBackColor = True
        '
        'optLetter
        '
        Me.optLetter.AutoSize = True
        Me.optLetter.Location = New System.Drawing.Point(20, 12)
        Me.optLetter.Name = "optLetter"
        Me.optLetter.Size = New System.Drawing.Size(93, 17)
        Me.optLetter.TabIndex = 0
        Me.optLetter.TabStop = True
        Me.optLetter.Text = "Letter Address"
        Me.optLetter.UseVisualStyleBackColor = True
        '
        'grpTerExp
        '
        Me.grpTerExp.Controls.Add(Me.optActive)
        Me.grpTerExp.Controls.Add(Me.optExpired)
        Me.grpTerExp.Controls.Add(Me.optTerminated)
        Me.grpTerExp.Controls.Add(Me.optAll)
        Me.grpTerExp.Location = New System.Drawing.Point(6, 9)
        Me.grpTerExp.Name = "grpTerExp"
        Me.grpTerExp.Size = New System.Drawing.Size(374, 34)
        Me.grpTerExp.TabIndex = 0
        Me.grpTerExp.TabStop = False
        '
        'optActive
        '
        Me.optActive.AutoSize = True
        Me.optActive.Location = New System.Drawing.Point(210, 13)
        Me.optActive.Name = "optActive"
        Me.optActive.Size = New System.Drawing.Size(55, 17)
        Me.optActive.TabIndex = 3
        Me.optActive.TabStop = True
        Me.optActive.Text = "Active"
        Me.optActive.UseVisualStyleBackColor = True
        '
        'optExpired
        '
        Me.optExpired.AutoSize = True
        Me.optExpired.Location = New System.Drawing.Point(141, 13)
        Me.optExpired.Name = "optExpired"
        Me.optExpired.Size = New System.Drawing.Size(60, 17)
        Me.optExpired.TabIndex = 2
        Me.optExpired.TabStop = True
        Me.optExpired.Text = "Expired"
        Me.optExpired.UseVisualStyleBackColor = True
        '
        'optTerminated
        '
        Me.optTerminated.AutoSize = True
        Me.optTerminated.Location = New System.Drawing.Point(54, 13)
        Me.optTerminated.Name = "optTerminated"
        Me.optTerminated.Size = New System.Drawing.Size(78, 17)
        Me.optTerminated.TabIndex = 1
        Me.optTerminated.TabStop = True
        Me.optTerminated.Text = "Terminated"
        Me.optTerminated.UseVisualStyleBackColor = True
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Location = New System.Drawing.Point(9, 13)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(36, 17)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'frmMembershipLetters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabMemberLettersPrinting)
        Me.KeyPreview = True
        Me.Name = "frmMembershipLetters"
        Me.Text = "Customer Letters Printing"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabMemberLettersPrinting.ResumeLayout(False)
        Me.TabPgCustomerCardPrint.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.grpShops.ResumeLayout(False)
        Me.grpAreas.ResumeLayout(False)
        Me.grpCitiies1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpAddressLabels.ResumeLayout(False)
        Me.grpAddressLabels.PerformLayout()
        Me.grpTerExp.ResumeLayout(False)
        Me.grpTerExp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnPrint As System.Windows.Forms.Button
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
    Friend WithEvents TabMemberLettersPrinting As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCustomerCardPrint As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents grpCitiies1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpShops As System.Windows.Forms.GroupBox
    Friend WithEvents grpAreas As System.Windows.Forms.GroupBox
    Friend WithEvents grpAddressLabels As System.Windows.Forms.GroupBox
    Friend WithEvents grpTerExp As System.Windows.Forms.GroupBox
    Friend WithEvents optExpired As System.Windows.Forms.RadioButton
    Friend WithEvents optTerminated As System.Windows.Forms.RadioButton
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Friend WithEvents lstCities As Zenbevel.uiListControl
    Friend WithEvents lstAreas As Zenbevel.uiListControl
    Friend WithEvents btnCoupansPrint As System.Windows.Forms.Button
    Friend WithEvents optMailingLabels As System.Windows.Forms.RadioButton
    Friend WithEvents optLetter As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents optActive As System.Windows.Forms.RadioButton
End Class
