<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParent1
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
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuConfiguration = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSecurityToolStrip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInventoryMgmt = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSupplier = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStockTransfers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPointOfSale = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCustomers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStockAudit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAccounts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReports = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReplication = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCascade = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTileHorizontal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTileVertical = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuArrangeIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLockScreen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ShopMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.lblShopCaption = New System.Windows.Forms.ToolStripLabel
        Me.ddlShop = New System.Windows.Forms.ToolStripComboBox
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbLockScreen = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.mdilblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.mdiProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.lblUser = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblShop = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProduct = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblServer = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblDate = New System.Windows.Forms.ToolStripStatusLabel
        Me.MenuStrip.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConfiguration, Me.mnuSecurityToolStrip, Me.mnuInventoryMgmt, Me.mnuSupplier, Me.mnuStockTransfers, Me.mnuPointOfSale, Me.mnuCustomers, Me.mnuStockAudit, Me.mnuAccounts, Me.mnuReports, Me.mnuDatabase, Me.mnuWindow})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.mnuWindow
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuConfiguration
        '
        Me.mnuConfiguration.Name = "mnuConfiguration"
        Me.mnuConfiguration.Size = New System.Drawing.Size(93, 20)
        Me.mnuConfiguration.Text = "&Configuration"
        '
        'mnuSecurityToolStrip
        '
        Me.mnuSecurityToolStrip.Name = "mnuSecurityToolStrip"
        Me.mnuSecurityToolStrip.Size = New System.Drawing.Size(61, 20)
        Me.mnuSecurityToolStrip.Text = "Securit&y"
        '
        'mnuInventoryMgmt
        '
        Me.mnuInventoryMgmt.Name = "mnuInventoryMgmt"
        Me.mnuInventoryMgmt.Size = New System.Drawing.Size(66, 20)
        Me.mnuInventoryMgmt.Text = "&Products"
        '
        'mnuSupplier
        '
        Me.mnuSupplier.Name = "mnuSupplier"
        Me.mnuSupplier.Size = New System.Drawing.Size(77, 20)
        Me.mnuSupplier.Text = "P&urchasing"
        '
        'mnuStockTransfers
        '
        Me.mnuStockTransfers.Name = "mnuStockTransfers"
        Me.mnuStockTransfers.Size = New System.Drawing.Size(101, 20)
        Me.mnuStockTransfers.Text = "S&tock Transfers"
        '
        'mnuPointOfSale
        '
        Me.mnuPointOfSale.Name = "mnuPointOfSale"
        Me.mnuPointOfSale.Size = New System.Drawing.Size(87, 20)
        Me.mnuPointOfSale.Text = "Point of &Sale"
        '
        'mnuCustomers
        '
        Me.mnuCustomers.Name = "mnuCustomers"
        Me.mnuCustomers.Size = New System.Drawing.Size(76, 20)
        Me.mnuCustomers.Text = "Cust&omers"
        '
        'mnuStockAudit
        '
        Me.mnuStockAudit.Name = "mnuStockAudit"
        Me.mnuStockAudit.Size = New System.Drawing.Size(79, 20)
        Me.mnuStockAudit.Text = "Stock &Audit"
        '
        'mnuAccounts
        '
        Me.mnuAccounts.Name = "mnuAccounts"
        Me.mnuAccounts.Size = New System.Drawing.Size(69, 20)
        Me.mnuAccounts.Text = "Accou&nts"
        '
        'mnuReports
        '
        Me.mnuReports.Name = "mnuReports"
        Me.mnuReports.Size = New System.Drawing.Size(59, 20)
        Me.mnuReports.Text = "&Reports"
        '
        'mnuDatabase
        '
        Me.mnuDatabase.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReplication})
        Me.mnuDatabase.Name = "mnuDatabase"
        Me.mnuDatabase.Size = New System.Drawing.Size(67, 20)
        Me.mnuDatabase.Text = "&Database"
        '
        'mnuReplication
        '
        Me.mnuReplication.Name = "mnuReplication"
        Me.mnuReplication.Size = New System.Drawing.Size(180, 22)
        Me.mnuReplication.Text = "Replication"
        '
        'mnuWindow
        '
        Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCascade, Me.mnuTileHorizontal, Me.mnuTileVertical, Me.mnuArrangeIcons, Me.mnuCloseAll, Me.mnuWindowSeparator, Me.mnuLockScreen, Me.mnuExit})
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Size = New System.Drawing.Size(63, 20)
        Me.mnuWindow.Text = "&Window"
        '
        'mnuCascade
        '
        Me.mnuCascade.Name = "mnuCascade"
        Me.mnuCascade.Size = New System.Drawing.Size(180, 22)
        Me.mnuCascade.Text = "&Cascade"
        '
        'mnuTileHorizontal
        '
        Me.mnuTileHorizontal.Name = "mnuTileHorizontal"
        Me.mnuTileHorizontal.Size = New System.Drawing.Size(180, 22)
        Me.mnuTileHorizontal.Text = "Tile &Horizontal"
        '
        'mnuTileVertical
        '
        Me.mnuTileVertical.Name = "mnuTileVertical"
        Me.mnuTileVertical.Size = New System.Drawing.Size(180, 22)
        Me.mnuTileVertical.Text = "Tile &Vertical"
        '
        'mnuArrangeIcons
        '
        Me.mnuArrangeIcons.Name = "mnuArrangeIcons"
        Me.mnuArrangeIcons.Size = New System.Drawing.Size(180, 22)
        Me.mnuArrangeIcons.Text = "&Arrange Icons"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Name = "mnuCloseAll"
        Me.mnuCloseAll.Size = New System.Drawing.Size(180, 22)
        Me.mnuCloseAll.Text = "C&lose All"
        '
        'mnuWindowSeparator
        '
        Me.mnuWindowSeparator.Name = "mnuWindowSeparator"
        Me.mnuWindowSeparator.Size = New System.Drawing.Size(177, 6)
        '
        'mnuLockScreen
        '
        Me.mnuLockScreen.Name = "mnuLockScreen"
        Me.mnuLockScreen.Size = New System.Drawing.Size(180, 22)
        Me.mnuLockScreen.Text = "Lock &Screen"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(180, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'ShopMessagesToolStripMenuItem
        '
        Me.ShopMessagesToolStripMenuItem.Name = "ShopMessagesToolStripMenuItem"
        Me.ShopMessagesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ShopMessagesToolStripMenuItem.Tag = "frmShopMessages"
        Me.ShopMessagesToolStripMenuItem.Text = "Shop Messages"
        '
        'tsMain
        '
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblShopCaption, Me.ddlShop, Me.tsSeparator1, Me.tsbLockScreen, Me.tsSeparator2})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1016, 25)
        Me.tsMain.TabIndex = 1
        Me.tsMain.Text = "ToolStrip"
        '
        'lblShopCaption
        '
        Me.lblShopCaption.Name = "lblShopCaption"
        Me.lblShopCaption.Size = New System.Drawing.Size(35, 22)
        Me.lblShopCaption.Text = "Shop:"
        '
        'ddlShop
        '
        Me.ddlShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlShop.Name = "ddlShop"
        Me.ddlShop.Size = New System.Drawing.Size(250, 25)
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbLockScreen
        '
        Me.tsbLockScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbLockScreen.Name = "tsbLockScreen"
        Me.tsbLockScreen.Size = New System.Drawing.Size(74, 22)
        Me.tsbLockScreen.Text = "Lock Screen"
        Me.tsbLockScreen.ToolTipText = "Lock Screen"
        '
        'tsSeparator2
        '
        Me.tsSeparator2.Name = "tsSeparator2"
        Me.tsSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mdilblStatus, Me.mdiProgressBar, Me.lblUser, Me.lblShop, Me.lblProduct, Me.lblServer, Me.lblDate})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 712)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1016, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip"
        '
        'mdilblStatus
        '
        Me.mdilblStatus.Name = "mdilblStatus"
        Me.mdilblStatus.Size = New System.Drawing.Size(400, 17)
        Me.mdilblStatus.Spring = True
        Me.mdilblStatus.Text = "Ready"
        Me.mdilblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mdiProgressBar
        '
        Me.mdiProgressBar.Name = "mdiProgressBar"
        Me.mdiProgressBar.Size = New System.Drawing.Size(150, 16)
        '
        'lblUser
        '
        Me.lblUser.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(34, 17)
        Me.lblUser.Text = "User:"
        '
        'lblShop
        '
        Me.lblShop.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblShop.Name = "lblShop"
        Me.lblShop.Size = New System.Drawing.Size(37, 17)
        Me.lblShop.Text = "Shop:"
        '
        'lblProduct
        '
        Me.lblProduct.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(60, 17)
        Me.lblProduct.Text = "Zenbevel"
        '
        'lblServer
        '
        Me.lblServer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(45, 17)
        Me.lblServer.Text = "Server:"
        '
        'lblDate
        '
        Me.lblDate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(34, 17)
        Me.lblDate.Text = "Date:"
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zenbevel"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSecurityToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInventoryMgmt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSupplier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStockTransfers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPointOfSale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCustomers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStockAudit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAccounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReplication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTileVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArrangeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLockScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShopMessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents lblShopCaption As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ddlShop As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLockScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents mdilblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mdiProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblShop As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblProduct As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblServer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDate As System.Windows.Forms.ToolStripStatusLabel
End Class
