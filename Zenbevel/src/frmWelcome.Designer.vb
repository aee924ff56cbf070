<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcome))
        Me.pnlDefProduct = New System.Windows.Forms.Panel
        Me.pnlProductBarcodes = New System.Windows.Forms.Panel
        Me.pnlClose = New System.Windows.Forms.Panel
        Me.pbClientImage = New System.Windows.Forms.PictureBox
        Me.pnlA06ShopExpRpt = New System.Windows.Forms.Panel
        Me.pnlPO = New System.Windows.Forms.Panel
        Me.pnlGRN = New System.Windows.Forms.Panel
        Me.pnlC11ShopSalesRpt = New System.Windows.Forms.Panel
        Me.pnlC31DayWiseSalesRpt = New System.Windows.Forms.Panel
        Me.pnlC22SalesStockRpt = New System.Windows.Forms.Panel
        Me.pnlD07ShopInvRpt = New System.Windows.Forms.Panel
        Me.pnlD26InvSnapshotRpt = New System.Windows.Forms.Panel
        Me.pnlB11BinCardRpt = New System.Windows.Forms.Panel
        Me.pnlE06DayWiseMovRpt = New System.Windows.Forms.Panel
        Me.pnlE17ArticleMovRpt = New System.Windows.Forms.Panel
        Me.pnlIncomeStmtRpt = New System.Windows.Forms.Panel
        Me.pnlF02GRNInvoiceWise = New System.Windows.Forms.Panel
        Me.pnlF04GRNDateWise = New System.Windows.Forms.Panel
        Me.pnlSalesNReturn = New System.Windows.Forms.Panel
        Me.pnlDefSupplier = New System.Windows.Forms.Panel
        Me.pnlSupplierPayments = New System.Windows.Forms.Panel
        Me.pnlA04AccountLedger = New System.Windows.Forms.Panel
        Me.pnlDefAcctHeads = New System.Windows.Forms.Panel
        Me.pnlAcctTransactions = New System.Windows.Forms.Panel
        Me.pnlReorderLevel = New System.Windows.Forms.Panel
        Me.pnlStockAudit = New System.Windows.Forms.Panel
        Me.pnlCreateCustomer = New System.Windows.Forms.Panel
        Me.pnlCustomerOpeningBal = New System.Windows.Forms.Panel
        Me.pnlCustomerReceipt = New System.Windows.Forms.Panel
        Me.pnlA03CustomerLedger = New System.Windows.Forms.Panel
        Me.pnlPOSClosing = New System.Windows.Forms.Panel
        Me.pnlShopClosing = New System.Windows.Forms.Panel
        Me.pnlSupplierOpeningBal = New System.Windows.Forms.Panel
        CType(Me.pbClientImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDefProduct
        '
        Me.pnlDefProduct.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlDefProduct.BackColor = System.Drawing.Color.Transparent
        Me.pnlDefProduct.Location = New System.Drawing.Point(263, 223)
        Me.pnlDefProduct.Name = "pnlDefProduct"
        Me.pnlDefProduct.Size = New System.Drawing.Size(131, 19)
        Me.pnlDefProduct.TabIndex = 2
        '
        'pnlProductBarcodes
        '
        Me.pnlProductBarcodes.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlProductBarcodes.BackColor = System.Drawing.Color.Transparent
        Me.pnlProductBarcodes.Location = New System.Drawing.Point(263, 242)
        Me.pnlProductBarcodes.Name = "pnlProductBarcodes"
        Me.pnlProductBarcodes.Size = New System.Drawing.Size(110, 19)
        Me.pnlProductBarcodes.TabIndex = 3
        '
        'pnlClose
        '
        Me.pnlClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlClose.BackColor = System.Drawing.Color.Transparent
        Me.pnlClose.Location = New System.Drawing.Point(863, 119)
        Me.pnlClose.Name = "pnlClose"
        Me.pnlClose.Size = New System.Drawing.Size(14, 14)
        Me.pnlClose.TabIndex = 5
        '
        'pbClientImage
        '
        Me.pbClientImage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbClientImage.Location = New System.Drawing.Point(652, 178)
        Me.pbClientImage.Name = "pbClientImage"
        Me.pbClientImage.Size = New System.Drawing.Size(214, 334)
        Me.pbClientImage.TabIndex = 6
        Me.pbClientImage.TabStop = False
        '
        'pnlA06ShopExpRpt
        '
        Me.pnlA06ShopExpRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlA06ShopExpRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlA06ShopExpRpt.Location = New System.Drawing.Point(292, 555)
        Me.pnlA06ShopExpRpt.Name = "pnlA06ShopExpRpt"
        Me.pnlA06ShopExpRpt.Size = New System.Drawing.Size(78, 19)
        Me.pnlA06ShopExpRpt.TabIndex = 4
        '
        'pnlPO
        '
        Me.pnlPO.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlPO.BackColor = System.Drawing.Color.Transparent
        Me.pnlPO.Location = New System.Drawing.Point(487, 287)
        Me.pnlPO.Name = "pnlPO"
        Me.pnlPO.Size = New System.Drawing.Size(130, 19)
        Me.pnlPO.TabIndex = 7
        '
        'pnlGRN
        '
        Me.pnlGRN.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlGRN.BackColor = System.Drawing.Color.Transparent
        Me.pnlGRN.Location = New System.Drawing.Point(488, 307)
        Me.pnlGRN.Name = "pnlGRN"
        Me.pnlGRN.Size = New System.Drawing.Size(129, 19)
        Me.pnlGRN.TabIndex = 8
        '
        'pnlC11ShopSalesRpt
        '
        Me.pnlC11ShopSalesRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlC11ShopSalesRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlC11ShopSalesRpt.Location = New System.Drawing.Point(499, 385)
        Me.pnlC11ShopSalesRpt.Name = "pnlC11ShopSalesRpt"
        Me.pnlC11ShopSalesRpt.Size = New System.Drawing.Size(124, 18)
        Me.pnlC11ShopSalesRpt.TabIndex = 9
        '
        'pnlC31DayWiseSalesRpt
        '
        Me.pnlC31DayWiseSalesRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlC31DayWiseSalesRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlC31DayWiseSalesRpt.Location = New System.Drawing.Point(499, 400)
        Me.pnlC31DayWiseSalesRpt.Name = "pnlC31DayWiseSalesRpt"
        Me.pnlC31DayWiseSalesRpt.Size = New System.Drawing.Size(147, 19)
        Me.pnlC31DayWiseSalesRpt.TabIndex = 10
        '
        'pnlC22SalesStockRpt
        '
        Me.pnlC22SalesStockRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlC22SalesStockRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlC22SalesStockRpt.Location = New System.Drawing.Point(499, 419)
        Me.pnlC22SalesStockRpt.Name = "pnlC22SalesStockRpt"
        Me.pnlC22SalesStockRpt.Size = New System.Drawing.Size(147, 17)
        Me.pnlC22SalesStockRpt.TabIndex = 11
        '
        'pnlD07ShopInvRpt
        '
        Me.pnlD07ShopInvRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlD07ShopInvRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlD07ShopInvRpt.Location = New System.Drawing.Point(499, 457)
        Me.pnlD07ShopInvRpt.Name = "pnlD07ShopInvRpt"
        Me.pnlD07ShopInvRpt.Size = New System.Drawing.Size(147, 17)
        Me.pnlD07ShopInvRpt.TabIndex = 12
        '
        'pnlD26InvSnapshotRpt
        '
        Me.pnlD26InvSnapshotRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlD26InvSnapshotRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlD26InvSnapshotRpt.Location = New System.Drawing.Point(499, 474)
        Me.pnlD26InvSnapshotRpt.Name = "pnlD26InvSnapshotRpt"
        Me.pnlD26InvSnapshotRpt.Size = New System.Drawing.Size(147, 16)
        Me.pnlD26InvSnapshotRpt.TabIndex = 13
        '
        'pnlB11BinCardRpt
        '
        Me.pnlB11BinCardRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlB11BinCardRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlB11BinCardRpt.Location = New System.Drawing.Point(499, 490)
        Me.pnlB11BinCardRpt.Name = "pnlB11BinCardRpt"
        Me.pnlB11BinCardRpt.Size = New System.Drawing.Size(147, 17)
        Me.pnlB11BinCardRpt.TabIndex = 14
        '
        'pnlE06DayWiseMovRpt
        '
        Me.pnlE06DayWiseMovRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlE06DayWiseMovRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlE06DayWiseMovRpt.Location = New System.Drawing.Point(499, 528)
        Me.pnlE06DayWiseMovRpt.Name = "pnlE06DayWiseMovRpt"
        Me.pnlE06DayWiseMovRpt.Size = New System.Drawing.Size(147, 17)
        Me.pnlE06DayWiseMovRpt.TabIndex = 15
        '
        'pnlE17ArticleMovRpt
        '
        Me.pnlE17ArticleMovRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlE17ArticleMovRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlE17ArticleMovRpt.Location = New System.Drawing.Point(498, 545)
        Me.pnlE17ArticleMovRpt.Name = "pnlE17ArticleMovRpt"
        Me.pnlE17ArticleMovRpt.Size = New System.Drawing.Size(148, 16)
        Me.pnlE17ArticleMovRpt.TabIndex = 15
        '
        'pnlIncomeStmtRpt
        '
        Me.pnlIncomeStmtRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlIncomeStmtRpt.BackColor = System.Drawing.Color.Transparent
        Me.pnlIncomeStmtRpt.Location = New System.Drawing.Point(465, 563)
        Me.pnlIncomeStmtRpt.Name = "pnlIncomeStmtRpt"
        Me.pnlIncomeStmtRpt.Size = New System.Drawing.Size(115, 17)
        Me.pnlIncomeStmtRpt.TabIndex = 16
        '
        'pnlF02GRNInvoiceWise
        '
        Me.pnlF02GRNInvoiceWise.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlF02GRNInvoiceWise.BackColor = System.Drawing.Color.Transparent
        Me.pnlF02GRNInvoiceWise.Location = New System.Drawing.Point(496, 600)
        Me.pnlF02GRNInvoiceWise.Name = "pnlF02GRNInvoiceWise"
        Me.pnlF02GRNInvoiceWise.Size = New System.Drawing.Size(127, 17)
        Me.pnlF02GRNInvoiceWise.TabIndex = 17
        '
        'pnlF04GRNDateWise
        '
        Me.pnlF04GRNDateWise.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlF04GRNDateWise.BackColor = System.Drawing.Color.Transparent
        Me.pnlF04GRNDateWise.Location = New System.Drawing.Point(496, 617)
        Me.pnlF04GRNDateWise.Name = "pnlF04GRNDateWise"
        Me.pnlF04GRNDateWise.Size = New System.Drawing.Size(127, 17)
        Me.pnlF04GRNDateWise.TabIndex = 19
        '
        'pnlSalesNReturn
        '
        Me.pnlSalesNReturn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlSalesNReturn.BackColor = System.Drawing.Color.Transparent
        Me.pnlSalesNReturn.Location = New System.Drawing.Point(241, 344)
        Me.pnlSalesNReturn.Name = "pnlSalesNReturn"
        Me.pnlSalesNReturn.Size = New System.Drawing.Size(98, 17)
        Me.pnlSalesNReturn.TabIndex = 20
        '
        'pnlDefSupplier
        '
        Me.pnlDefSupplier.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlDefSupplier.BackColor = System.Drawing.Color.Transparent
        Me.pnlDefSupplier.Location = New System.Drawing.Point(519, 218)
        Me.pnlDefSupplier.Name = "pnlDefSupplier"
        Me.pnlDefSupplier.Size = New System.Drawing.Size(86, 18)
        Me.pnlDefSupplier.TabIndex = 21
        '
        'pnlSupplierPayments
        '
        Me.pnlSupplierPayments.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlSupplierPayments.BackColor = System.Drawing.Color.Transparent
        Me.pnlSupplierPayments.Location = New System.Drawing.Point(519, 252)
        Me.pnlSupplierPayments.Name = "pnlSupplierPayments"
        Me.pnlSupplierPayments.Size = New System.Drawing.Size(86, 18)
        Me.pnlSupplierPayments.TabIndex = 22
        '
        'pnlA04AccountLedger
        '
        Me.pnlA04AccountLedger.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlA04AccountLedger.BackColor = System.Drawing.Color.Transparent
        Me.pnlA04AccountLedger.Location = New System.Drawing.Point(519, 270)
        Me.pnlA04AccountLedger.Name = "pnlA04AccountLedger"
        Me.pnlA04AccountLedger.Size = New System.Drawing.Size(86, 16)
        Me.pnlA04AccountLedger.TabIndex = 23
        '
        'pnlDefAcctHeads
        '
        Me.pnlDefAcctHeads.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlDefAcctHeads.BackColor = System.Drawing.Color.Transparent
        Me.pnlDefAcctHeads.Location = New System.Drawing.Point(293, 525)
        Me.pnlDefAcctHeads.Name = "pnlDefAcctHeads"
        Me.pnlDefAcctHeads.Size = New System.Drawing.Size(78, 14)
        Me.pnlDefAcctHeads.TabIndex = 24
        '
        'pnlAcctTransactions
        '
        Me.pnlAcctTransactions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlAcctTransactions.BackColor = System.Drawing.Color.Transparent
        Me.pnlAcctTransactions.Location = New System.Drawing.Point(293, 539)
        Me.pnlAcctTransactions.Name = "pnlAcctTransactions"
        Me.pnlAcctTransactions.Size = New System.Drawing.Size(78, 19)
        Me.pnlAcctTransactions.TabIndex = 25
        '
        'pnlReorderLevel
        '
        Me.pnlReorderLevel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlReorderLevel.BackColor = System.Drawing.Color.Transparent
        Me.pnlReorderLevel.Location = New System.Drawing.Point(263, 261)
        Me.pnlReorderLevel.Name = "pnlReorderLevel"
        Me.pnlReorderLevel.Size = New System.Drawing.Size(110, 19)
        Me.pnlReorderLevel.TabIndex = 26
        '
        'pnlStockAudit
        '
        Me.pnlStockAudit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlStockAudit.BackColor = System.Drawing.Color.Transparent
        Me.pnlStockAudit.Location = New System.Drawing.Point(263, 280)
        Me.pnlStockAudit.Name = "pnlStockAudit"
        Me.pnlStockAudit.Size = New System.Drawing.Size(110, 20)
        Me.pnlStockAudit.TabIndex = 27
        '
        'pnlCreateCustomer
        '
        Me.pnlCreateCustomer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCreateCustomer.BackColor = System.Drawing.Color.Transparent
        Me.pnlCreateCustomer.Location = New System.Drawing.Point(274, 384)
        Me.pnlCreateCustomer.Name = "pnlCreateCustomer"
        Me.pnlCreateCustomer.Size = New System.Drawing.Size(87, 16)
        Me.pnlCreateCustomer.TabIndex = 28
        '
        'pnlCustomerOpeningBal
        '
        Me.pnlCustomerOpeningBal.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCustomerOpeningBal.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomerOpeningBal.Location = New System.Drawing.Point(274, 400)
        Me.pnlCustomerOpeningBal.Name = "pnlCustomerOpeningBal"
        Me.pnlCustomerOpeningBal.Size = New System.Drawing.Size(87, 16)
        Me.pnlCustomerOpeningBal.TabIndex = 29
        '
        'pnlCustomerReceipt
        '
        Me.pnlCustomerReceipt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCustomerReceipt.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomerReceipt.Location = New System.Drawing.Point(274, 415)
        Me.pnlCustomerReceipt.Name = "pnlCustomerReceipt"
        Me.pnlCustomerReceipt.Size = New System.Drawing.Size(87, 19)
        Me.pnlCustomerReceipt.TabIndex = 30
        '
        'pnlA03CustomerLedger
        '
        Me.pnlA03CustomerLedger.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlA03CustomerLedger.BackColor = System.Drawing.Color.Transparent
        Me.pnlA03CustomerLedger.Location = New System.Drawing.Point(274, 433)
        Me.pnlA03CustomerLedger.Name = "pnlA03CustomerLedger"
        Me.pnlA03CustomerLedger.Size = New System.Drawing.Size(87, 16)
        Me.pnlA03CustomerLedger.TabIndex = 31
        '
        'pnlPOSClosing
        '
        Me.pnlPOSClosing.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlPOSClosing.BackColor = System.Drawing.Color.Transparent
        Me.pnlPOSClosing.Location = New System.Drawing.Point(293, 594)
        Me.pnlPOSClosing.Name = "pnlPOSClosing"
        Me.pnlPOSClosing.Size = New System.Drawing.Size(77, 16)
        Me.pnlPOSClosing.TabIndex = 32
        '
        'pnlShopClosing
        '
        Me.pnlShopClosing.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlShopClosing.BackColor = System.Drawing.Color.Transparent
        Me.pnlShopClosing.Location = New System.Drawing.Point(293, 610)
        Me.pnlShopClosing.Name = "pnlShopClosing"
        Me.pnlShopClosing.Size = New System.Drawing.Size(77, 16)
        Me.pnlShopClosing.TabIndex = 33
        '
        'pnlSupplierOpeningBal
        '
        Me.pnlSupplierOpeningBal.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlSupplierOpeningBal.BackColor = System.Drawing.Color.Transparent
        Me.pnlSupplierOpeningBal.Location = New System.Drawing.Point(519, 235)
        Me.pnlSupplierOpeningBal.Name = "pnlSupplierOpeningBal"
        Me.pnlSupplierOpeningBal.Size = New System.Drawing.Size(86, 18)
        Me.pnlSupplierOpeningBal.TabIndex = 34
        '
        'frmWelcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1036, 770)
        Me.Controls.Add(Me.pnlSupplierOpeningBal)
        Me.Controls.Add(Me.pnlShopClosing)
        Me.Controls.Add(Me.pnlPOSClosing)
        Me.Controls.Add(Me.pnlA03CustomerLedger)
        Me.Controls.Add(Me.pnlCustomerReceipt)
        Me.Controls.Add(Me.pnlCustomerOpeningBal)
        Me.Controls.Add(Me.pnlCreateCustomer)
        Me.Controls.Add(Me.pnlStockAudit)
        Me.Controls.Add(Me.pnlReorderLevel)
        Me.Controls.Add(Me.pnlAcctTransactions)
        Me.Controls.Add(Me.pnlDefAcctHeads)
        Me.Controls.Add(Me.pnlA04AccountLedger)
        Me.Controls.Add(Me.pnlSupplierPayments)
        Me.Controls.Add(Me.pnlDefSupplier)
        Me.Controls.Add(Me.pnlSalesNReturn)
        Me.Controls.Add(Me.pnlF04GRNDateWise)
        Me.Controls.Add(Me.pnlF02GRNInvoiceWise)
        Me.Controls.Add(Me.pnlIncomeStmtRpt)
        Me.Controls.Add(Me.pnlE17ArticleMovRpt)
        Me.Controls.Add(Me.pnlE06DayWiseMovRpt)
        Me.Controls.Add(Me.pnlB11BinCardRpt)
        Me.Controls.Add(Me.pnlD26InvSnapshotRpt)
        Me.Controls.Add(Me.pnlD07ShopInvRpt)
        Me.Controls.Add(Me.pnlC22SalesStockRpt)
        Me.Controls.Add(Me.pnlC31DayWiseSalesRpt)
        Me.Controls.Add(Me.pnlC11ShopSalesRpt)
        Me.Controls.Add(Me.pnlGRN)
        Me.Controls.Add(Me.pnlPO)
        Me.Controls.Add(Me.pnlA06ShopExpRpt)
        Me.Controls.Add(Me.pbClientImage)
        Me.Controls.Add(Me.pnlProductBarcodes)
        Me.Controls.Add(Me.pnlDefProduct)
        Me.Controls.Add(Me.pnlClose)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWelcome"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome"
        CType(Me.pbClientImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDefProduct As System.Windows.Forms.Panel
    Friend WithEvents pnlProductBarcodes As System.Windows.Forms.Panel
    Friend WithEvents pnlClose As System.Windows.Forms.Panel
    Friend WithEvents pbClientImage As System.Windows.Forms.PictureBox
    Friend WithEvents pnlA06ShopExpRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlPO As System.Windows.Forms.Panel
    Friend WithEvents pnlGRN As System.Windows.Forms.Panel
    Friend WithEvents pnlC11ShopSalesRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlC31DayWiseSalesRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlC22SalesStockRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlD07ShopInvRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlD26InvSnapshotRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlB11BinCardRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlE06DayWiseMovRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlE17ArticleMovRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlIncomeStmtRpt As System.Windows.Forms.Panel
    Friend WithEvents pnlF02GRNInvoiceWise As System.Windows.Forms.Panel
    Friend WithEvents pnlF04GRNDateWise As System.Windows.Forms.Panel
    Friend WithEvents pnlSalesNReturn As System.Windows.Forms.Panel
    Friend WithEvents pnlDefSupplier As System.Windows.Forms.Panel
    Friend WithEvents pnlSupplierPayments As System.Windows.Forms.Panel
    Friend WithEvents pnlA04AccountLedger As System.Windows.Forms.Panel
    Friend WithEvents pnlDefAcctHeads As System.Windows.Forms.Panel
    Friend WithEvents pnlAcctTransactions As System.Windows.Forms.Panel
    Friend WithEvents pnlReorderLevel As System.Windows.Forms.Panel
    Friend WithEvents pnlStockAudit As System.Windows.Forms.Panel
    Friend WithEvents pnlCreateCustomer As System.Windows.Forms.Panel
    Friend WithEvents pnlCustomerOpeningBal As System.Windows.Forms.Panel
    Friend WithEvents pnlCustomerReceipt As System.Windows.Forms.Panel
    Friend WithEvents pnlA03CustomerLedger As System.Windows.Forms.Panel
    Friend WithEvents pnlPOSClosing As System.Windows.Forms.Panel
    Friend WithEvents pnlShopClosing As System.Windows.Forms.Panel
    Friend WithEvents pnlSupplierOpeningBal As System.Windows.Forms.Panel
End Class
