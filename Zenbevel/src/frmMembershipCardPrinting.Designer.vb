<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembershipCardPrinting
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
        Me.TabMemberCardsPrinting = New System.Windows.Forms.TabControl
        Me.TabPgCustomerCardPrint = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ChkSelectAll = New System.Windows.Forms.CheckBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblMemebershipNo = New System.Windows.Forms.Label
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.cmdReset = New System.Windows.Forms.Button
        Me.chkDisplayAllMembers = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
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
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.UiCtrlCustomerCode = New Zenbevel.uiCtrlCustomerCode
        Me.chkIncludeExpiredMembers = New System.Windows.Forms.CheckBox
        Me.TabMemberCardsPrinting.SuspendLayout()
        Me.TabPgCustomerCardPrint.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabMemberCardsPrinting
        '
        Me.TabMemberCardsPrinting.Controls.Add(Me.TabPgCustomerCardPrint)
        Me.TabMemberCardsPrinting.Location = New System.Drawing.Point(1, -1)
        Me.TabMemberCardsPrinting.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMemberCardsPrinting.Name = "TabMemberCardsPrinting"
        Me.TabMemberCardsPrinting.Padding = New System.Drawing.Point(0, 0)
        Me.TabMemberCardsPrinting.SelectedIndex = 0
        Me.TabMemberCardsPrinting.Size = New System.Drawing.Size(1021, 555)
        Me.TabMemberCardsPrinting.TabIndex = 0
        '
        'TabPgCustomerCardPrint
        '
        Me.TabPgCustomerCardPrint.Controls.Add(Me.GroupBox2)
        Me.TabPgCustomerCardPrint.Controls.Add(Me.GroupBox1)
        Me.TabPgCustomerCardPrint.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerCardPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerCardPrint.Name = "TabPgCustomerCardPrint"
        Me.TabPgCustomerCardPrint.Size = New System.Drawing.Size(1013, 529)
        Me.TabPgCustomerCardPrint.TabIndex = 0
        Me.TabPgCustomerCardPrint.Text = "Membership Cards Printing"
        Me.TabPgCustomerCardPrint.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChkSelectAll)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(3, 48)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1006, 477)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'ChkSelectAll
        '
        Me.ChkSelectAll.Location = New System.Drawing.Point(888, 16)
        Me.ChkSelectAll.Name = "ChkSelectAll"
        Me.ChkSelectAll.Size = New System.Drawing.Size(110, 17)
        Me.ChkSelectAll.TabIndex = 7
        Me.ChkSelectAll.Text = "Select All for Print"
        Me.ChkSelectAll.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(10, 41)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(990, 431)
        Me.grdAllRecords.TabIndex = 0
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkIncludeExpiredMembers)
        Me.GroupBox1.Controls.Add(Me.lblMemebershipNo)
        Me.GroupBox1.Controls.Add(Me.UiCtrlCustomerCode)
        Me.GroupBox1.Controls.Add(Me.cmdSearch)
        Me.GroupBox1.Controls.Add(Me.cmdReset)
        Me.GroupBox1.Controls.Add(Me.chkDisplayAllMembers)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1006, 44)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblMemebershipNo
        '
        Me.lblMemebershipNo.AutoSize = True
        Me.lblMemebershipNo.Location = New System.Drawing.Point(8, 18)
        Me.lblMemebershipNo.Name = "lblMemebershipNo"
        Me.lblMemebershipNo.Size = New System.Drawing.Size(81, 13)
        Me.lblMemebershipNo.TabIndex = 0
        Me.lblMemebershipNo.Text = "Membership No"
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(306, 11)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(72, 26)
        Me.cmdSearch.TabIndex = 2
        Me.cmdSearch.Tag = "HideText"
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(388, 11)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(72, 26)
        Me.cmdReset.TabIndex = 3
        Me.cmdReset.Tag = "HideText"
        Me.cmdReset.Text = "Reset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'chkDisplayAllMembers
        '
        Me.chkDisplayAllMembers.Location = New System.Drawing.Point(678, 15)
        Me.chkDisplayAllMembers.Name = "chkDisplayAllMembers"
        Me.chkDisplayAllMembers.Size = New System.Drawing.Size(126, 17)
        Me.chkDisplayAllMembers.TabIndex = 4
        Me.chkDisplayAllMembers.Text = "Display All Members"
        Me.chkDisplayAllMembers.UseVisualStyleBackColor = True
        '
        'Panel1
        '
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
        Me.Panel1.TabIndex = 0
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(619, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(48, 48)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Tag = "HideText"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 6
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
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(877, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'UiCtrlCustomerCode
        '
        Me.UiCtrlCustomerCode.CustomerCreditLimit = CType(0, Long)
        Me.UiCtrlCustomerCode.CustomerID = 0
        Me.UiCtrlCustomerCode.CustomerName = Nothing
        Me.UiCtrlCustomerCode.CustomerTypeID = 0
        Me.UiCtrlCustomerCode.DiscountPercentage = 0
        Me.UiCtrlCustomerCode.FilterByShopID = 0
        Me.UiCtrlCustomerCode.HaveEndDate = False
        Me.UiCtrlCustomerCode.HelpKeyPressed = False
        Me.UiCtrlCustomerCode.isCreditAllow = False
        Me.UiCtrlCustomerCode.IsShopUser = False
        Me.UiCtrlCustomerCode.Location = New System.Drawing.Point(98, 14)
        Me.UiCtrlCustomerCode.MobilePhone = Nothing
        Me.UiCtrlCustomerCode.Name = "UiCtrlCustomerCode"
        Me.UiCtrlCustomerCode.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCtrlCustomerCode.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode.ShowAddCustomer = False
        Me.UiCtrlCustomerCode.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode.Size = New System.Drawing.Size(168, 20)
        Me.UiCtrlCustomerCode.TabIndex = 1
        Me.UiCtrlCustomerCode.Tag = "IsRequired"
        '
        'chkIncludeExpiredMembers
        '
        Me.chkIncludeExpiredMembers.Location = New System.Drawing.Point(840, 15)
        Me.chkIncludeExpiredMembers.Name = "chkIncludeExpiredMembers"
        Me.chkIncludeExpiredMembers.Size = New System.Drawing.Size(155, 17)
        Me.chkIncludeExpiredMembers.TabIndex = 5
        Me.chkIncludeExpiredMembers.Text = "Include Expired Members"
        Me.chkIncludeExpiredMembers.UseVisualStyleBackColor = True
        '
        'frmMembershipCardPrinting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabMemberCardsPrinting)
        Me.KeyPreview = True
        Me.Name = "frmMembershipCardPrinting"
        Me.Text = "Membership Card Printing"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabMemberCardsPrinting.ResumeLayout(False)
        Me.TabPgCustomerCardPrint.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabMemberCardsPrinting As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCustomerCardPrint As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDisplayAllMembers As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents UiCtrlCustomerCode As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents lblMemebershipNo As System.Windows.Forms.Label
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
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents ChkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeExpiredMembers As System.Windows.Forms.CheckBox
End Class
