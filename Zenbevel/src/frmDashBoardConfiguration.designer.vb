<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashBoardConfiguration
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
        Me.grpMaster = New System.Windows.Forms.GroupBox()
        Me.txtNoOfSKUsSort = New System.Windows.Forms.TextBox()
        Me.txtNoOfSuppliersSort = New System.Windows.Forms.TextBox()
        Me.txtMasterSort = New System.Windows.Forms.TextBox()
        Me.txtNoOfProductsSort = New System.Windows.Forms.TextBox()
        Me.txtNoOfCustomersSort = New System.Windows.Forms.TextBox()
        Me.chkMasterSKUs = New System.Windows.Forms.CheckBox()
        Me.chkMasterProducts = New System.Windows.Forms.CheckBox()
        Me.chkMasterSuppliers = New System.Windows.Forms.CheckBox()
        Me.chkMasterCustomers = New System.Windows.Forms.CheckBox()
        Me.chkMaster = New System.Windows.Forms.CheckBox()
        Me.grpSales = New System.Windows.Forms.GroupBox()
        Me.chkSalesMonthlySalesGraph = New System.Windows.Forms.CheckBox()
        Me.txtMonthlySalesGraphSort = New System.Windows.Forms.TextBox()
        Me.txtSalesSort = New System.Windows.Forms.TextBox()
        Me.txtLastMonthSalesSort = New System.Windows.Forms.TextBox()
        Me.txtWeeklySalesGraphSort = New System.Windows.Forms.TextBox()
        Me.txtLastWeekSalesSort = New System.Windows.Forms.TextBox()
        Me.txtBestSalesShopSort = New System.Windows.Forms.TextBox()
        Me.txtBestProductsSalesSort = New System.Windows.Forms.TextBox()
        Me.chkSalesWeeklySalesGraph = New System.Windows.Forms.CheckBox()
        Me.chkSalesBestSaleShop = New System.Windows.Forms.CheckBox()
        Me.chkSalesLastMonthSales = New System.Windows.Forms.CheckBox()
        Me.chkSalesLastWeekSale = New System.Windows.Forms.CheckBox()
        Me.chkSalesBestProducts = New System.Windows.Forms.CheckBox()
        Me.chkSales = New System.Windows.Forms.CheckBox()
        Me.grpPurchase = New System.Windows.Forms.GroupBox()
        Me.chkPurchaseMonthlyPurchaseGraph = New System.Windows.Forms.CheckBox()
        Me.chkPurchaseWeeklyPurchaseGraph = New System.Windows.Forms.CheckBox()
        Me.txtMonthlyPurchaseGraphSort = New System.Windows.Forms.TextBox()
        Me.txtLastMonthPurchaseSort = New System.Windows.Forms.TextBox()
        Me.txtPurchaseSort = New System.Windows.Forms.TextBox()
        Me.chkPurchaseBestPurchaseShop = New System.Windows.Forms.CheckBox()
        Me.txtLastWeekPurchaseSort = New System.Windows.Forms.TextBox()
        Me.chkPurchaseLastMonthPurchase = New System.Windows.Forms.CheckBox()
        Me.txtWeeklyPurchaseGraphSort = New System.Windows.Forms.TextBox()
        Me.txtBestProductsPurchaseSort = New System.Windows.Forms.TextBox()
        Me.txtBestPurchaseShopSort = New System.Windows.Forms.TextBox()
        Me.chkPurchaseLastWeekPurchase = New System.Windows.Forms.CheckBox()
        Me.chkPurchaseBestProducts = New System.Windows.Forms.CheckBox()
        Me.chkPurchase = New System.Windows.Forms.CheckBox()
        Me.grpInventory = New System.Windows.Forms.GroupBox()
        Me.grpStockRatio = New System.Windows.Forms.GroupBox()
        Me.optRatioYear = New System.Windows.Forms.RadioButton()
        Me.optRatioQuarter = New System.Windows.Forms.RadioButton()
        Me.optRatioMonth = New System.Windows.Forms.RadioButton()
        Me.txtRatioMonthSort = New System.Windows.Forms.TextBox()
        Me.txtRatioQuarterSort = New System.Windows.Forms.TextBox()
        Me.txtRatioYearSort = New System.Windows.Forms.TextBox()
        Me.grpInventoryTurns = New System.Windows.Forms.GroupBox()
        Me.optInventoryTurnYear = New System.Windows.Forms.RadioButton()
        Me.optInventoryTurnQuarter = New System.Windows.Forms.RadioButton()
        Me.optInventoryTurnMonth = New System.Windows.Forms.RadioButton()
        Me.txtInventoryTurnsMonthSort = New System.Windows.Forms.TextBox()
        Me.txtInventoryTrunsYearSort = New System.Windows.Forms.TextBox()
        Me.txtInventoryTurnsQuarterSort = New System.Windows.Forms.TextBox()
        Me.chkInventoryAtCost = New System.Windows.Forms.CheckBox()
        Me.txtSalesToStockRatioSort = New System.Windows.Forms.TextBox()
        Me.txtInventoryTurnsSort = New System.Windows.Forms.TextBox()
        Me.chkInventoryAtRetail = New System.Windows.Forms.CheckBox()
        Me.chkSalesToStockRatio = New System.Windows.Forms.CheckBox()
        Me.chkInventoryTurns = New System.Windows.Forms.CheckBox()
        Me.chkInventoryTotalInventory = New System.Windows.Forms.CheckBox()
        Me.txtInventoryAtRetailSort = New System.Windows.Forms.TextBox()
        Me.txtInventorySort = New System.Windows.Forms.TextBox()
        Me.txtInventoryAtCostSort = New System.Windows.Forms.TextBox()
        Me.chkInventory = New System.Windows.Forms.CheckBox()
        Me.txtTotalInventorySort = New System.Windows.Forms.TextBox()
        Me.grpAccounts = New System.Windows.Forms.GroupBox()
        Me.chkAccountsReceivables = New System.Windows.Forms.CheckBox()
        Me.chkAccountsCreditCardReceivables = New System.Windows.Forms.CheckBox()
        Me.txtReceivablesSort = New System.Windows.Forms.TextBox()
        Me.txtAccountSort = New System.Windows.Forms.TextBox()
        Me.chkAccountsPayables = New System.Windows.Forms.CheckBox()
        Me.txtPayablesSort = New System.Windows.Forms.TextBox()
        Me.txtCreditCardSort = New System.Windows.Forms.TextBox()
        Me.chkAccounts = New System.Windows.Forms.CheckBox()
        Me.grpCustomerClub = New System.Windows.Forms.GroupBox()
        Me.chkCustomerClubBestCustomers = New System.Windows.Forms.CheckBox()
        Me.chkCustomerClub = New System.Windows.Forms.CheckBox()
        Me.txtCustomerClubSort = New System.Windows.Forms.TextBox()
        Me.txtBestCustomersSort = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1.SuspendLayout()
        Me.grpMaster.SuspendLayout()
        Me.grpSales.SuspendLayout()
        Me.grpPurchase.SuspendLayout()
        Me.grpInventory.SuspendLayout()
        Me.grpStockRatio.SuspendLayout()
        Me.grpInventoryTurns.SuspendLayout()
        Me.grpAccounts.SuspendLayout()
        Me.grpCustomerClub.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Panel1.TabIndex = 7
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
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'grpMaster
        '
        Me.grpMaster.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grpMaster.Controls.Add(Me.txtNoOfSKUsSort)
        Me.grpMaster.Controls.Add(Me.txtNoOfSuppliersSort)
        Me.grpMaster.Controls.Add(Me.txtMasterSort)
        Me.grpMaster.Controls.Add(Me.txtNoOfProductsSort)
        Me.grpMaster.Controls.Add(Me.txtNoOfCustomersSort)
        Me.grpMaster.Controls.Add(Me.chkMasterSKUs)
        Me.grpMaster.Controls.Add(Me.chkMasterProducts)
        Me.grpMaster.Controls.Add(Me.chkMasterSuppliers)
        Me.grpMaster.Controls.Add(Me.chkMasterCustomers)
        Me.grpMaster.Controls.Add(Me.chkMaster)
        Me.grpMaster.Location = New System.Drawing.Point(12, 31)
        Me.grpMaster.Name = "grpMaster"
        Me.grpMaster.Size = New System.Drawing.Size(419, 102)
        Me.grpMaster.TabIndex = 8
        Me.grpMaster.TabStop = False
        Me.grpMaster.Text = "Master Statistics"
        '
        'txtNoOfSKUsSort
        '
        Me.txtNoOfSKUsSort.Location = New System.Drawing.Point(373, 61)
        Me.txtNoOfSKUsSort.Name = "txtNoOfSKUsSort"
        Me.txtNoOfSKUsSort.Size = New System.Drawing.Size(35, 20)
        Me.txtNoOfSKUsSort.TabIndex = 11
        Me.txtNoOfSKUsSort.Tag = "NoOfSKUs"
        Me.txtNoOfSKUsSort.Text = "0"
        Me.txtNoOfSKUsSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNoOfSuppliersSort
        '
        Me.txtNoOfSuppliersSort.Location = New System.Drawing.Point(147, 59)
        Me.txtNoOfSuppliersSort.Name = "txtNoOfSuppliersSort"
        Me.txtNoOfSuppliersSort.Size = New System.Drawing.Size(35, 20)
        Me.txtNoOfSuppliersSort.TabIndex = 11
        Me.txtNoOfSuppliersSort.Tag = "NoOfSuppliers"
        Me.txtNoOfSuppliersSort.Text = "0"
        Me.txtNoOfSuppliersSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMasterSort
        '
        Me.txtMasterSort.Location = New System.Drawing.Point(119, 0)
        Me.txtMasterSort.Name = "txtMasterSort"
        Me.txtMasterSort.Size = New System.Drawing.Size(35, 20)
        Me.txtMasterSort.TabIndex = 11
        Me.txtMasterSort.Tag = "MasterStatistics"
        Me.txtMasterSort.Text = "0"
        Me.txtMasterSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNoOfProductsSort
        '
        Me.txtNoOfProductsSort.Location = New System.Drawing.Point(373, 33)
        Me.txtNoOfProductsSort.Name = "txtNoOfProductsSort"
        Me.txtNoOfProductsSort.Size = New System.Drawing.Size(35, 20)
        Me.txtNoOfProductsSort.TabIndex = 11
        Me.txtNoOfProductsSort.Tag = "NoOfProducts"
        Me.txtNoOfProductsSort.Text = "0"
        Me.txtNoOfProductsSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNoOfCustomersSort
        '
        Me.txtNoOfCustomersSort.Location = New System.Drawing.Point(147, 32)
        Me.txtNoOfCustomersSort.Name = "txtNoOfCustomersSort"
        Me.txtNoOfCustomersSort.Size = New System.Drawing.Size(35, 20)
        Me.txtNoOfCustomersSort.TabIndex = 11
        Me.txtNoOfCustomersSort.Tag = "NoOfCustomers"
        Me.txtNoOfCustomersSort.Text = "0"
        Me.txtNoOfCustomersSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkMasterSKUs
        '
        Me.chkMasterSKUs.Location = New System.Drawing.Point(210, 60)
        Me.chkMasterSKUs.Name = "chkMasterSKUs"
        Me.chkMasterSKUs.Size = New System.Drawing.Size(131, 19)
        Me.chkMasterSKUs.TabIndex = 10
        Me.chkMasterSKUs.Tag = "NoOfSKUs"
        Me.chkMasterSKUs.Text = "No. of SKUs"
        Me.chkMasterSKUs.UseVisualStyleBackColor = True
        '
        'chkMasterProducts
        '
        Me.chkMasterProducts.Location = New System.Drawing.Point(210, 33)
        Me.chkMasterProducts.Name = "chkMasterProducts"
        Me.chkMasterProducts.Size = New System.Drawing.Size(145, 19)
        Me.chkMasterProducts.TabIndex = 10
        Me.chkMasterProducts.Tag = "NoOfProducts"
        Me.chkMasterProducts.Text = "No. of products"
        Me.chkMasterProducts.UseVisualStyleBackColor = True
        '
        'chkMasterSuppliers
        '
        Me.chkMasterSuppliers.Location = New System.Drawing.Point(6, 62)
        Me.chkMasterSuppliers.Name = "chkMasterSuppliers"
        Me.chkMasterSuppliers.Size = New System.Drawing.Size(134, 18)
        Me.chkMasterSuppliers.TabIndex = 10
        Me.chkMasterSuppliers.Tag = "NoOfSuppliers"
        Me.chkMasterSuppliers.Text = "No. of suppliers"
        Me.chkMasterSuppliers.UseVisualStyleBackColor = True
        '
        'chkMasterCustomers
        '
        Me.chkMasterCustomers.Location = New System.Drawing.Point(6, 35)
        Me.chkMasterCustomers.Name = "chkMasterCustomers"
        Me.chkMasterCustomers.Size = New System.Drawing.Size(134, 17)
        Me.chkMasterCustomers.TabIndex = 10
        Me.chkMasterCustomers.Tag = "NoOfCustomers"
        Me.chkMasterCustomers.Text = "No. of customers"
        Me.chkMasterCustomers.UseVisualStyleBackColor = True
        '
        'chkMaster
        '
        Me.chkMaster.AutoSize = True
        Me.chkMaster.Location = New System.Drawing.Point(98, 0)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(15, 14)
        Me.chkMaster.TabIndex = 9
        Me.chkMaster.Tag = "MasterStatistics"
        Me.chkMaster.UseVisualStyleBackColor = True
        '
        'grpSales
        '
        Me.grpSales.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grpSales.Controls.Add(Me.chkSalesMonthlySalesGraph)
        Me.grpSales.Controls.Add(Me.txtMonthlySalesGraphSort)
        Me.grpSales.Controls.Add(Me.txtSalesSort)
        Me.grpSales.Controls.Add(Me.txtLastMonthSalesSort)
        Me.grpSales.Controls.Add(Me.txtWeeklySalesGraphSort)
        Me.grpSales.Controls.Add(Me.txtLastWeekSalesSort)
        Me.grpSales.Controls.Add(Me.txtBestSalesShopSort)
        Me.grpSales.Controls.Add(Me.txtBestProductsSalesSort)
        Me.grpSales.Controls.Add(Me.chkSalesWeeklySalesGraph)
        Me.grpSales.Controls.Add(Me.chkSalesBestSaleShop)
        Me.grpSales.Controls.Add(Me.chkSalesLastMonthSales)
        Me.grpSales.Controls.Add(Me.chkSalesLastWeekSale)
        Me.grpSales.Controls.Add(Me.chkSalesBestProducts)
        Me.grpSales.Controls.Add(Me.chkSales)
        Me.grpSales.Location = New System.Drawing.Point(8, 118)
        Me.grpSales.Name = "grpSales"
        Me.grpSales.Size = New System.Drawing.Size(419, 128)
        Me.grpSales.TabIndex = 8
        Me.grpSales.TabStop = False
        Me.grpSales.Text = "Sales"
        '
        'chkSalesMonthlySalesGraph
        '
        Me.chkSalesMonthlySalesGraph.Location = New System.Drawing.Point(210, 87)
        Me.chkSalesMonthlySalesGraph.Name = "chkSalesMonthlySalesGraph"
        Me.chkSalesMonthlySalesGraph.Size = New System.Drawing.Size(158, 19)
        Me.chkSalesMonthlySalesGraph.TabIndex = 10
        Me.chkSalesMonthlySalesGraph.Tag = "MonthlySalesGraph"
        Me.chkSalesMonthlySalesGraph.Text = "Monthly sales graph"
        Me.chkSalesMonthlySalesGraph.UseVisualStyleBackColor = True
        '
        'txtMonthlySalesGraphSort
        '
        Me.txtMonthlySalesGraphSort.Location = New System.Drawing.Point(373, 89)
        Me.txtMonthlySalesGraphSort.Name = "txtMonthlySalesGraphSort"
        Me.txtMonthlySalesGraphSort.Size = New System.Drawing.Size(35, 20)
        Me.txtMonthlySalesGraphSort.TabIndex = 11
        Me.txtMonthlySalesGraphSort.Tag = "MonthlySalesGraph"
        Me.txtMonthlySalesGraphSort.Text = "0"
        Me.txtMonthlySalesGraphSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSalesSort
        '
        Me.txtSalesSort.Location = New System.Drawing.Point(67, 0)
        Me.txtSalesSort.Name = "txtSalesSort"
        Me.txtSalesSort.Size = New System.Drawing.Size(35, 20)
        Me.txtSalesSort.TabIndex = 11
        Me.txtSalesSort.Tag = "Sales"
        Me.txtSalesSort.Text = "0"
        Me.txtSalesSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastMonthSalesSort
        '
        Me.txtLastMonthSalesSort.Location = New System.Drawing.Point(146, 86)
        Me.txtLastMonthSalesSort.Name = "txtLastMonthSalesSort"
        Me.txtLastMonthSalesSort.Size = New System.Drawing.Size(35, 20)
        Me.txtLastMonthSalesSort.TabIndex = 11
        Me.txtLastMonthSalesSort.Tag = "LastMonthSales"
        Me.txtLastMonthSalesSort.Text = "0"
        Me.txtLastMonthSalesSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeeklySalesGraphSort
        '
        Me.txtWeeklySalesGraphSort.Location = New System.Drawing.Point(373, 61)
        Me.txtWeeklySalesGraphSort.Name = "txtWeeklySalesGraphSort"
        Me.txtWeeklySalesGraphSort.Size = New System.Drawing.Size(35, 20)
        Me.txtWeeklySalesGraphSort.TabIndex = 11
        Me.txtWeeklySalesGraphSort.Tag = "WeeklySalesGraph"
        Me.txtWeeklySalesGraphSort.Text = "0"
        Me.txtWeeklySalesGraphSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastWeekSalesSort
        '
        Me.txtLastWeekSalesSort.Location = New System.Drawing.Point(146, 58)
        Me.txtLastWeekSalesSort.Name = "txtLastWeekSalesSort"
        Me.txtLastWeekSalesSort.Size = New System.Drawing.Size(35, 20)
        Me.txtLastWeekSalesSort.TabIndex = 11
        Me.txtLastWeekSalesSort.Tag = "LastWeekSales"
        Me.txtLastWeekSalesSort.Text = "0"
        Me.txtLastWeekSalesSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBestSalesShopSort
        '
        Me.txtBestSalesShopSort.Location = New System.Drawing.Point(373, 33)
        Me.txtBestSalesShopSort.Name = "txtBestSalesShopSort"
        Me.txtBestSalesShopSort.Size = New System.Drawing.Size(35, 20)
        Me.txtBestSalesShopSort.TabIndex = 11
        Me.txtBestSalesShopSort.Tag = "BestSalesShop"
        Me.txtBestSalesShopSort.Text = "0"
        Me.txtBestSalesShopSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBestProductsSalesSort
        '
        Me.txtBestProductsSalesSort.Location = New System.Drawing.Point(146, 30)
        Me.txtBestProductsSalesSort.Name = "txtBestProductsSalesSort"
        Me.txtBestProductsSalesSort.Size = New System.Drawing.Size(35, 20)
        Me.txtBestProductsSalesSort.TabIndex = 11
        Me.txtBestProductsSalesSort.Tag = "BestProductsSales"
        Me.txtBestProductsSalesSort.Text = "0"
        Me.txtBestProductsSalesSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkSalesWeeklySalesGraph
        '
        Me.chkSalesWeeklySalesGraph.Location = New System.Drawing.Point(210, 59)
        Me.chkSalesWeeklySalesGraph.Name = "chkSalesWeeklySalesGraph"
        Me.chkSalesWeeklySalesGraph.Size = New System.Drawing.Size(157, 19)
        Me.chkSalesWeeklySalesGraph.TabIndex = 10
        Me.chkSalesWeeklySalesGraph.Tag = "WeeklySalesGraph"
        Me.chkSalesWeeklySalesGraph.Text = "Weekly sales graph"
        Me.chkSalesWeeklySalesGraph.UseVisualStyleBackColor = True
        '
        'chkSalesBestSaleShop
        '
        Me.chkSalesBestSaleShop.Location = New System.Drawing.Point(210, 32)
        Me.chkSalesBestSaleShop.Name = "chkSalesBestSaleShop"
        Me.chkSalesBestSaleShop.Size = New System.Drawing.Size(138, 19)
        Me.chkSalesBestSaleShop.TabIndex = 10
        Me.chkSalesBestSaleShop.Tag = "BestSalesShop"
        Me.chkSalesBestSaleShop.Text = "Best sales shop"
        Me.chkSalesBestSaleShop.UseVisualStyleBackColor = True
        '
        'chkSalesLastMonthSales
        '
        Me.chkSalesLastMonthSales.Location = New System.Drawing.Point(6, 89)
        Me.chkSalesLastMonthSales.Name = "chkSalesLastMonthSales"
        Me.chkSalesLastMonthSales.Size = New System.Drawing.Size(128, 17)
        Me.chkSalesLastMonthSales.TabIndex = 10
        Me.chkSalesLastMonthSales.Tag = "LastMonthSales"
        Me.chkSalesLastMonthSales.Text = "Last month sales"
        Me.chkSalesLastMonthSales.UseVisualStyleBackColor = True
        '
        'chkSalesLastWeekSale
        '
        Me.chkSalesLastWeekSale.Location = New System.Drawing.Point(6, 61)
        Me.chkSalesLastWeekSale.Name = "chkSalesLastWeekSale"
        Me.chkSalesLastWeekSale.Size = New System.Drawing.Size(125, 17)
        Me.chkSalesLastWeekSale.TabIndex = 10
        Me.chkSalesLastWeekSale.Tag = "LastWeekSales"
        Me.chkSalesLastWeekSale.Text = "Last week sales"
        Me.chkSalesLastWeekSale.UseVisualStyleBackColor = True
        '
        'chkSalesBestProducts
        '
        Me.chkSalesBestProducts.Location = New System.Drawing.Point(6, 34)
        Me.chkSalesBestProducts.Name = "chkSalesBestProducts"
        Me.chkSalesBestProducts.Size = New System.Drawing.Size(126, 17)
        Me.chkSalesBestProducts.TabIndex = 10
        Me.chkSalesBestProducts.Tag = "BestProductsSales"
        Me.chkSalesBestProducts.Text = "Best10 products"
        Me.chkSalesBestProducts.UseVisualStyleBackColor = True
        '
        'chkSales
        '
        Me.chkSales.AutoSize = True
        Me.chkSales.Location = New System.Drawing.Point(44, 1)
        Me.chkSales.Name = "chkSales"
        Me.chkSales.Size = New System.Drawing.Size(15, 14)
        Me.chkSales.TabIndex = 9
        Me.chkSales.Tag = "Sales"
        Me.chkSales.UseVisualStyleBackColor = True
        '
        'grpPurchase
        '
        Me.grpPurchase.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grpPurchase.Controls.Add(Me.chkPurchaseMonthlyPurchaseGraph)
        Me.grpPurchase.Controls.Add(Me.chkPurchaseWeeklyPurchaseGraph)
        Me.grpPurchase.Controls.Add(Me.txtMonthlyPurchaseGraphSort)
        Me.grpPurchase.Controls.Add(Me.txtLastMonthPurchaseSort)
        Me.grpPurchase.Controls.Add(Me.txtPurchaseSort)
        Me.grpPurchase.Controls.Add(Me.chkPurchaseBestPurchaseShop)
        Me.grpPurchase.Controls.Add(Me.txtLastWeekPurchaseSort)
        Me.grpPurchase.Controls.Add(Me.chkPurchaseLastMonthPurchase)
        Me.grpPurchase.Controls.Add(Me.txtWeeklyPurchaseGraphSort)
        Me.grpPurchase.Controls.Add(Me.txtBestProductsPurchaseSort)
        Me.grpPurchase.Controls.Add(Me.txtBestPurchaseShopSort)
        Me.grpPurchase.Controls.Add(Me.chkPurchaseLastWeekPurchase)
        Me.grpPurchase.Controls.Add(Me.chkPurchaseBestProducts)
        Me.grpPurchase.Controls.Add(Me.chkPurchase)
        Me.grpPurchase.Location = New System.Drawing.Point(8, 252)
        Me.grpPurchase.Name = "grpPurchase"
        Me.grpPurchase.Size = New System.Drawing.Size(419, 166)
        Me.grpPurchase.TabIndex = 8
        Me.grpPurchase.TabStop = False
        Me.grpPurchase.Text = "Purchase"
        '
        'chkPurchaseMonthlyPurchaseGraph
        '
        Me.chkPurchaseMonthlyPurchaseGraph.Location = New System.Drawing.Point(210, 108)
        Me.chkPurchaseMonthlyPurchaseGraph.Name = "chkPurchaseMonthlyPurchaseGraph"
        Me.chkPurchaseMonthlyPurchaseGraph.Size = New System.Drawing.Size(158, 19)
        Me.chkPurchaseMonthlyPurchaseGraph.TabIndex = 10
        Me.chkPurchaseMonthlyPurchaseGraph.Tag = "MonthlyPurchaseGraph"
        Me.chkPurchaseMonthlyPurchaseGraph.Text = "Monthly purchase graph"
        Me.chkPurchaseMonthlyPurchaseGraph.UseVisualStyleBackColor = True
        '
        'chkPurchaseWeeklyPurchaseGraph
        '
        Me.chkPurchaseWeeklyPurchaseGraph.Location = New System.Drawing.Point(210, 78)
        Me.chkPurchaseWeeklyPurchaseGraph.Name = "chkPurchaseWeeklyPurchaseGraph"
        Me.chkPurchaseWeeklyPurchaseGraph.Size = New System.Drawing.Size(157, 19)
        Me.chkPurchaseWeeklyPurchaseGraph.TabIndex = 10
        Me.chkPurchaseWeeklyPurchaseGraph.Tag = "WeeklyPurchaseGraph"
        Me.chkPurchaseWeeklyPurchaseGraph.Text = "Weekly purchase graph"
        Me.chkPurchaseWeeklyPurchaseGraph.UseVisualStyleBackColor = True
        '
        'txtMonthlyPurchaseGraphSort
        '
        Me.txtMonthlyPurchaseGraphSort.Location = New System.Drawing.Point(373, 109)
        Me.txtMonthlyPurchaseGraphSort.Name = "txtMonthlyPurchaseGraphSort"
        Me.txtMonthlyPurchaseGraphSort.Size = New System.Drawing.Size(35, 20)
        Me.txtMonthlyPurchaseGraphSort.TabIndex = 11
        Me.txtMonthlyPurchaseGraphSort.Tag = "MonthlyPurchaseGraph"
        Me.txtMonthlyPurchaseGraphSort.Text = "0"
        Me.txtMonthlyPurchaseGraphSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastMonthPurchaseSort
        '
        Me.txtLastMonthPurchaseSort.Location = New System.Drawing.Point(146, 107)
        Me.txtLastMonthPurchaseSort.Name = "txtLastMonthPurchaseSort"
        Me.txtLastMonthPurchaseSort.Size = New System.Drawing.Size(35, 20)
        Me.txtLastMonthPurchaseSort.TabIndex = 11
        Me.txtLastMonthPurchaseSort.Tag = "LastMonthPurchase"
        Me.txtLastMonthPurchaseSort.Text = "0"
        Me.txtLastMonthPurchaseSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPurchaseSort
        '
        Me.txtPurchaseSort.Location = New System.Drawing.Point(88, 1)
        Me.txtPurchaseSort.Name = "txtPurchaseSort"
        Me.txtPurchaseSort.Size = New System.Drawing.Size(35, 20)
        Me.txtPurchaseSort.TabIndex = 11
        Me.txtPurchaseSort.Tag = "Purchase"
        Me.txtPurchaseSort.Text = "0"
        Me.txtPurchaseSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkPurchaseBestPurchaseShop
        '
        Me.chkPurchaseBestPurchaseShop.Location = New System.Drawing.Point(210, 48)
        Me.chkPurchaseBestPurchaseShop.Name = "chkPurchaseBestPurchaseShop"
        Me.chkPurchaseBestPurchaseShop.Size = New System.Drawing.Size(138, 19)
        Me.chkPurchaseBestPurchaseShop.TabIndex = 10
        Me.chkPurchaseBestPurchaseShop.Tag = "BestPurchaseShop"
        Me.chkPurchaseBestPurchaseShop.Text = "Best purchase shop"
        Me.chkPurchaseBestPurchaseShop.UseVisualStyleBackColor = True
        '
        'txtLastWeekPurchaseSort
        '
        Me.txtLastWeekPurchaseSort.Location = New System.Drawing.Point(146, 77)
        Me.txtLastWeekPurchaseSort.Name = "txtLastWeekPurchaseSort"
        Me.txtLastWeekPurchaseSort.Size = New System.Drawing.Size(35, 20)
        Me.txtLastWeekPurchaseSort.TabIndex = 11
        Me.txtLastWeekPurchaseSort.Tag = "LastWeekPurchase"
        Me.txtLastWeekPurchaseSort.Text = "0"
        Me.txtLastWeekPurchaseSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkPurchaseLastMonthPurchase
        '
        Me.chkPurchaseLastMonthPurchase.Location = New System.Drawing.Point(6, 109)
        Me.chkPurchaseLastMonthPurchase.Name = "chkPurchaseLastMonthPurchase"
        Me.chkPurchaseLastMonthPurchase.Size = New System.Drawing.Size(134, 17)
        Me.chkPurchaseLastMonthPurchase.TabIndex = 10
        Me.chkPurchaseLastMonthPurchase.Tag = "LastMonthPurchase"
        Me.chkPurchaseLastMonthPurchase.Text = "Last month purchase"
        Me.chkPurchaseLastMonthPurchase.UseVisualStyleBackColor = True
        '
        'txtWeeklyPurchaseGraphSort
        '
        Me.txtWeeklyPurchaseGraphSort.Location = New System.Drawing.Point(373, 79)
        Me.txtWeeklyPurchaseGraphSort.Name = "txtWeeklyPurchaseGraphSort"
        Me.txtWeeklyPurchaseGraphSort.Size = New System.Drawing.Size(35, 20)
        Me.txtWeeklyPurchaseGraphSort.TabIndex = 11
        Me.txtWeeklyPurchaseGraphSort.Tag = "WeeklyPurchaseGraph"
        Me.txtWeeklyPurchaseGraphSort.Text = "0"
        Me.txtWeeklyPurchaseGraphSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBestProductsPurchaseSort
        '
        Me.txtBestProductsPurchaseSort.Location = New System.Drawing.Point(146, 46)
        Me.txtBestProductsPurchaseSort.Name = "txtBestProductsPurchaseSort"
        Me.txtBestProductsPurchaseSort.Size = New System.Drawing.Size(35, 20)
        Me.txtBestProductsPurchaseSort.TabIndex = 11
        Me.txtBestProductsPurchaseSort.Tag = "BestProductsPurchase"
        Me.txtBestProductsPurchaseSort.Text = "0"
        Me.txtBestProductsPurchaseSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBestPurchaseShopSort
        '
        Me.txtBestPurchaseShopSort.Location = New System.Drawing.Point(373, 48)
        Me.txtBestPurchaseShopSort.Name = "txtBestPurchaseShopSort"
        Me.txtBestPurchaseShopSort.Size = New System.Drawing.Size(35, 20)
        Me.txtBestPurchaseShopSort.TabIndex = 11
        Me.txtBestPurchaseShopSort.Tag = "BestPurchaseShop"
        Me.txtBestPurchaseShopSort.Text = "0"
        Me.txtBestPurchaseShopSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkPurchaseLastWeekPurchase
        '
        Me.chkPurchaseLastWeekPurchase.Location = New System.Drawing.Point(6, 79)
        Me.chkPurchaseLastWeekPurchase.Name = "chkPurchaseLastWeekPurchase"
        Me.chkPurchaseLastWeekPurchase.Size = New System.Drawing.Size(131, 17)
        Me.chkPurchaseLastWeekPurchase.TabIndex = 10
        Me.chkPurchaseLastWeekPurchase.Tag = "LastWeekPurchase"
        Me.chkPurchaseLastWeekPurchase.Text = "Last week purchase"
        Me.chkPurchaseLastWeekPurchase.UseVisualStyleBackColor = True
        '
        'chkPurchaseBestProducts
        '
        Me.chkPurchaseBestProducts.Location = New System.Drawing.Point(6, 49)
        Me.chkPurchaseBestProducts.Name = "chkPurchaseBestProducts"
        Me.chkPurchaseBestProducts.Size = New System.Drawing.Size(112, 17)
        Me.chkPurchaseBestProducts.TabIndex = 10
        Me.chkPurchaseBestProducts.Tag = "BestProductsPurchase"
        Me.chkPurchaseBestProducts.Text = "Best10 products"
        Me.chkPurchaseBestProducts.UseVisualStyleBackColor = True
        '
        'chkPurchase
        '
        Me.chkPurchase.AutoSize = True
        Me.chkPurchase.Location = New System.Drawing.Point(63, 2)
        Me.chkPurchase.Name = "chkPurchase"
        Me.chkPurchase.Size = New System.Drawing.Size(15, 14)
        Me.chkPurchase.TabIndex = 9
        Me.chkPurchase.Tag = "Purchase"
        Me.chkPurchase.UseVisualStyleBackColor = True
        '
        'grpInventory
        '
        Me.grpInventory.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grpInventory.Controls.Add(Me.grpStockRatio)
        Me.grpInventory.Controls.Add(Me.grpInventoryTurns)
        Me.grpInventory.Controls.Add(Me.chkInventoryAtCost)
        Me.grpInventory.Controls.Add(Me.txtSalesToStockRatioSort)
        Me.grpInventory.Controls.Add(Me.txtInventoryTurnsSort)
        Me.grpInventory.Controls.Add(Me.chkInventoryAtRetail)
        Me.grpInventory.Controls.Add(Me.chkSalesToStockRatio)
        Me.grpInventory.Controls.Add(Me.chkInventoryTurns)
        Me.grpInventory.Controls.Add(Me.chkInventoryTotalInventory)
        Me.grpInventory.Controls.Add(Me.txtInventoryAtRetailSort)
        Me.grpInventory.Controls.Add(Me.txtInventorySort)
        Me.grpInventory.Controls.Add(Me.txtInventoryAtCostSort)
        Me.grpInventory.Controls.Add(Me.chkInventory)
        Me.grpInventory.Controls.Add(Me.txtTotalInventorySort)
        Me.grpInventory.Location = New System.Drawing.Point(435, 10)
        Me.grpInventory.Name = "grpInventory"
        Me.grpInventory.Size = New System.Drawing.Size(460, 236)
        Me.grpInventory.TabIndex = 8
        Me.grpInventory.TabStop = False
        Me.grpInventory.Text = "Inventory"
        '
        'grpStockRatio
        '
        Me.grpStockRatio.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.grpStockRatio.Controls.Add(Me.optRatioYear)
        Me.grpStockRatio.Controls.Add(Me.optRatioQuarter)
        Me.grpStockRatio.Controls.Add(Me.optRatioMonth)
        Me.grpStockRatio.Controls.Add(Me.txtRatioMonthSort)
        Me.grpStockRatio.Controls.Add(Me.txtRatioQuarterSort)
        Me.grpStockRatio.Controls.Add(Me.txtRatioYearSort)
        Me.grpStockRatio.Location = New System.Drawing.Point(232, 108)
        Me.grpStockRatio.Name = "grpStockRatio"
        Me.grpStockRatio.Size = New System.Drawing.Size(222, 117)
        Me.grpStockRatio.TabIndex = 11
        Me.grpStockRatio.TabStop = False
        '
        'optRatioYear
        '
        Me.optRatioYear.Location = New System.Drawing.Point(9, 79)
        Me.optRatioYear.Name = "optRatioYear"
        Me.optRatioYear.Size = New System.Drawing.Size(47, 17)
        Me.optRatioYear.TabIndex = 0
        Me.optRatioYear.TabStop = True
        Me.optRatioYear.Tag = "StockRatioYear"
        Me.optRatioYear.Text = "Year"
        Me.optRatioYear.UseVisualStyleBackColor = True
        '
        'optRatioQuarter
        '
        Me.optRatioQuarter.Location = New System.Drawing.Point(9, 54)
        Me.optRatioQuarter.Name = "optRatioQuarter"
        Me.optRatioQuarter.Size = New System.Drawing.Size(60, 17)
        Me.optRatioQuarter.TabIndex = 0
        Me.optRatioQuarter.TabStop = True
        Me.optRatioQuarter.Tag = "StockRatioQuarter"
        Me.optRatioQuarter.Text = "Quarter"
        Me.optRatioQuarter.UseVisualStyleBackColor = True
        '
        'optRatioMonth
        '
        Me.optRatioMonth.Location = New System.Drawing.Point(9, 24)
        Me.optRatioMonth.Name = "optRatioMonth"
        Me.optRatioMonth.Size = New System.Drawing.Size(55, 17)
        Me.optRatioMonth.TabIndex = 0
        Me.optRatioMonth.TabStop = True
        Me.optRatioMonth.Tag = "SalesToStockRatio"
        Me.optRatioMonth.Text = "Month"
        Me.optRatioMonth.UseVisualStyleBackColor = True
        '
        'txtRatioMonthSort
        '
        Me.txtRatioMonthSort.Location = New System.Drawing.Point(175, 23)
        Me.txtRatioMonthSort.Name = "txtRatioMonthSort"
        Me.txtRatioMonthSort.Size = New System.Drawing.Size(35, 20)
        Me.txtRatioMonthSort.TabIndex = 11
        Me.txtRatioMonthSort.Tag = "SalesToStockRatio"
        Me.txtRatioMonthSort.Text = "0"
        Me.txtRatioMonthSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRatioQuarterSort
        '
        Me.txtRatioQuarterSort.Location = New System.Drawing.Point(175, 49)
        Me.txtRatioQuarterSort.Name = "txtRatioQuarterSort"
        Me.txtRatioQuarterSort.Size = New System.Drawing.Size(35, 20)
        Me.txtRatioQuarterSort.TabIndex = 11
        Me.txtRatioQuarterSort.Tag = "StockRatioQuarter"
        Me.txtRatioQuarterSort.Text = "0"
        Me.txtRatioQuarterSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRatioYearSort
        '
        Me.txtRatioYearSort.Location = New System.Drawing.Point(175, 78)
        Me.txtRatioYearSort.Name = "txtRatioYearSort"
        Me.txtRatioYearSort.Size = New System.Drawing.Size(35, 20)
        Me.txtRatioYearSort.TabIndex = 11
        Me.txtRatioYearSort.Tag = "StockRatioYear"
        Me.txtRatioYearSort.Text = "0"
        Me.txtRatioYearSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpInventoryTurns
        '
        Me.grpInventoryTurns.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.grpInventoryTurns.Controls.Add(Me.optInventoryTurnYear)
        Me.grpInventoryTurns.Controls.Add(Me.optInventoryTurnQuarter)
        Me.grpInventoryTurns.Controls.Add(Me.optInventoryTurnMonth)
        Me.grpInventoryTurns.Controls.Add(Me.txtInventoryTurnsMonthSort)
        Me.grpInventoryTurns.Controls.Add(Me.txtInventoryTrunsYearSort)
        Me.grpInventoryTurns.Controls.Add(Me.txtInventoryTurnsQuarterSort)
        Me.grpInventoryTurns.Location = New System.Drawing.Point(2, 108)
        Me.grpInventoryTurns.Name = "grpInventoryTurns"
        Me.grpInventoryTurns.Size = New System.Drawing.Size(211, 117)
        Me.grpInventoryTurns.TabIndex = 11
        Me.grpInventoryTurns.TabStop = False
        '
        'optInventoryTurnYear
        '
        Me.optInventoryTurnYear.Location = New System.Drawing.Point(4, 83)
        Me.optInventoryTurnYear.Name = "optInventoryTurnYear"
        Me.optInventoryTurnYear.Size = New System.Drawing.Size(84, 15)
        Me.optInventoryTurnYear.TabIndex = 0
        Me.optInventoryTurnYear.TabStop = True
        Me.optInventoryTurnYear.Tag = "InventoryTurnsYear"
        Me.optInventoryTurnYear.Text = "Year"
        Me.optInventoryTurnYear.UseVisualStyleBackColor = True
        '
        'optInventoryTurnQuarter
        '
        Me.optInventoryTurnQuarter.Location = New System.Drawing.Point(4, 56)
        Me.optInventoryTurnQuarter.Name = "optInventoryTurnQuarter"
        Me.optInventoryTurnQuarter.Size = New System.Drawing.Size(97, 15)
        Me.optInventoryTurnQuarter.TabIndex = 0
        Me.optInventoryTurnQuarter.TabStop = True
        Me.optInventoryTurnQuarter.Tag = "InventoryTrunsQuarter"
        Me.optInventoryTurnQuarter.Text = "Quarter"
        Me.optInventoryTurnQuarter.UseVisualStyleBackColor = True
        '
        'optInventoryTurnMonth
        '
        Me.optInventoryTurnMonth.Location = New System.Drawing.Point(4, 30)
        Me.optInventoryTurnMonth.Name = "optInventoryTurnMonth"
        Me.optInventoryTurnMonth.Size = New System.Drawing.Size(92, 15)
        Me.optInventoryTurnMonth.TabIndex = 0
        Me.optInventoryTurnMonth.TabStop = True
        Me.optInventoryTurnMonth.Tag = "InventoryTrunsMonth"
        Me.optInventoryTurnMonth.Text = "Month"
        Me.optInventoryTurnMonth.UseVisualStyleBackColor = True
        '
        'txtInventoryTurnsMonthSort
        '
        Me.txtInventoryTurnsMonthSort.Location = New System.Drawing.Point(162, 25)
        Me.txtInventoryTurnsMonthSort.Name = "txtInventoryTurnsMonthSort"
        Me.txtInventoryTurnsMonthSort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventoryTurnsMonthSort.TabIndex = 11
        Me.txtInventoryTurnsMonthSort.Tag = "InventoryTrunsMonth"
        Me.txtInventoryTurnsMonthSort.Text = "0"
        Me.txtInventoryTurnsMonthSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInventoryTrunsYearSort
        '
        Me.txtInventoryTrunsYearSort.Location = New System.Drawing.Point(162, 79)
        Me.txtInventoryTrunsYearSort.Name = "txtInventoryTrunsYearSort"
        Me.txtInventoryTrunsYearSort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventoryTrunsYearSort.TabIndex = 11
        Me.txtInventoryTrunsYearSort.Tag = "InventoryTurnsYear"
        Me.txtInventoryTrunsYearSort.Text = "0"
        Me.txtInventoryTrunsYearSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInventoryTurnsQuarterSort
        '
        Me.txtInventoryTurnsQuarterSort.Location = New System.Drawing.Point(162, 53)
        Me.txtInventoryTurnsQuarterSort.Name = "txtInventoryTurnsQuarterSort"
        Me.txtInventoryTurnsQuarterSort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventoryTurnsQuarterSort.TabIndex = 11
        Me.txtInventoryTurnsQuarterSort.Tag = "InventoryTrunsQuarter"
        Me.txtInventoryTurnsQuarterSort.Text = "0"
        Me.txtInventoryTurnsQuarterSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkInventoryAtCost
        '
        Me.chkInventoryAtCost.Location = New System.Drawing.Point(243, 31)
        Me.chkInventoryAtCost.Name = "chkInventoryAtCost"
        Me.chkInventoryAtCost.Size = New System.Drawing.Size(147, 17)
        Me.chkInventoryAtCost.TabIndex = 10
        Me.chkInventoryAtCost.Tag = "InventoryAtCost"
        Me.chkInventoryAtCost.Text = "Inventory at cost"
        Me.chkInventoryAtCost.UseVisualStyleBackColor = True
        '
        'txtSalesToStockRatioSort
        '
        Me.txtSalesToStockRatioSort.Location = New System.Drawing.Point(407, 58)
        Me.txtSalesToStockRatioSort.Name = "txtSalesToStockRatioSort"
        Me.txtSalesToStockRatioSort.Size = New System.Drawing.Size(35, 20)
        Me.txtSalesToStockRatioSort.TabIndex = 11
        Me.txtSalesToStockRatioSort.Tag = "SalesToStockRatio"
        Me.txtSalesToStockRatioSort.Text = "0"
        Me.txtSalesToStockRatioSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInventoryTurnsSort
        '
        Me.txtInventoryTurnsSort.Location = New System.Drawing.Point(162, 83)
        Me.txtInventoryTurnsSort.Name = "txtInventoryTurnsSort"
        Me.txtInventoryTurnsSort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventoryTurnsSort.TabIndex = 11
        Me.txtInventoryTurnsSort.Tag = "InventoryTurns"
        Me.txtInventoryTurnsSort.Text = "0"
        Me.txtInventoryTurnsSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkInventoryAtRetail
        '
        Me.chkInventoryAtRetail.Location = New System.Drawing.Point(6, 53)
        Me.chkInventoryAtRetail.Name = "chkInventoryAtRetail"
        Me.chkInventoryAtRetail.Size = New System.Drawing.Size(150, 22)
        Me.chkInventoryAtRetail.TabIndex = 10
        Me.chkInventoryAtRetail.Tag = "InventoryAtRetail"
        Me.chkInventoryAtRetail.Text = "Inventory at retail"
        Me.chkInventoryAtRetail.UseVisualStyleBackColor = True
        '
        'chkSalesToStockRatio
        '
        Me.chkSalesToStockRatio.Location = New System.Drawing.Point(243, 56)
        Me.chkSalesToStockRatio.Name = "chkSalesToStockRatio"
        Me.chkSalesToStockRatio.Size = New System.Drawing.Size(147, 17)
        Me.chkSalesToStockRatio.TabIndex = 10
        Me.chkSalesToStockRatio.Tag = "SalesToStockRatio"
        Me.chkSalesToStockRatio.Text = "Sales to stock ratio of last"
        Me.chkSalesToStockRatio.UseVisualStyleBackColor = True
        '
        'chkInventoryTurns
        '
        Me.chkInventoryTurns.Location = New System.Drawing.Point(6, 80)
        Me.chkInventoryTurns.Name = "chkInventoryTurns"
        Me.chkInventoryTurns.Size = New System.Drawing.Size(150, 22)
        Me.chkInventoryTurns.TabIndex = 10
        Me.chkInventoryTurns.Tag = "InventoryTurns"
        Me.chkInventoryTurns.Text = "Inventory truns"
        Me.chkInventoryTurns.UseVisualStyleBackColor = True
        '
        'chkInventoryTotalInventory
        '
        Me.chkInventoryTotalInventory.Location = New System.Drawing.Point(6, 26)
        Me.chkInventoryTotalInventory.Name = "chkInventoryTotalInventory"
        Me.chkInventoryTotalInventory.Size = New System.Drawing.Size(150, 22)
        Me.chkInventoryTotalInventory.TabIndex = 10
        Me.chkInventoryTotalInventory.Tag = "TotalInventory"
        Me.chkInventoryTotalInventory.Text = "Total inventory"
        Me.chkInventoryTotalInventory.UseVisualStyleBackColor = True
        '
        'txtInventoryAtRetailSort
        '
        Me.txtInventoryAtRetailSort.Location = New System.Drawing.Point(162, 56)
        Me.txtInventoryAtRetailSort.Name = "txtInventoryAtRetailSort"
        Me.txtInventoryAtRetailSort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventoryAtRetailSort.TabIndex = 11
        Me.txtInventoryAtRetailSort.Tag = "InventoryAtRetail"
        Me.txtInventoryAtRetailSort.Text = "0"
        Me.txtInventoryAtRetailSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInventorySort
        '
        Me.txtInventorySort.Location = New System.Drawing.Point(84, 0)
        Me.txtInventorySort.Name = "txtInventorySort"
        Me.txtInventorySort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventorySort.TabIndex = 11
        Me.txtInventorySort.Tag = "Inventory"
        Me.txtInventorySort.Text = "0"
        Me.txtInventorySort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtInventoryAtCostSort
        '
        Me.txtInventoryAtCostSort.Location = New System.Drawing.Point(407, 28)
        Me.txtInventoryAtCostSort.Name = "txtInventoryAtCostSort"
        Me.txtInventoryAtCostSort.Size = New System.Drawing.Size(35, 20)
        Me.txtInventoryAtCostSort.TabIndex = 11
        Me.txtInventoryAtCostSort.Tag = "InventoryAtCost"
        Me.txtInventoryAtCostSort.Text = "0"
        Me.txtInventoryAtCostSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkInventory
        '
        Me.chkInventory.AutoSize = True
        Me.chkInventory.Location = New System.Drawing.Point(63, 0)
        Me.chkInventory.Name = "chkInventory"
        Me.chkInventory.Size = New System.Drawing.Size(15, 14)
        Me.chkInventory.TabIndex = 9
        Me.chkInventory.Tag = "Inventory"
        Me.chkInventory.UseVisualStyleBackColor = True
        '
        'txtTotalInventorySort
        '
        Me.txtTotalInventorySort.Location = New System.Drawing.Point(162, 28)
        Me.txtTotalInventorySort.Name = "txtTotalInventorySort"
        Me.txtTotalInventorySort.Size = New System.Drawing.Size(35, 20)
        Me.txtTotalInventorySort.TabIndex = 11
        Me.txtTotalInventorySort.Tag = "TotalInventory"
        Me.txtTotalInventorySort.Text = "0"
        Me.txtTotalInventorySort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpAccounts
        '
        Me.grpAccounts.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grpAccounts.Controls.Add(Me.chkAccountsReceivables)
        Me.grpAccounts.Controls.Add(Me.chkAccountsCreditCardReceivables)
        Me.grpAccounts.Controls.Add(Me.txtReceivablesSort)
        Me.grpAccounts.Controls.Add(Me.txtAccountSort)
        Me.grpAccounts.Controls.Add(Me.chkAccountsPayables)
        Me.grpAccounts.Controls.Add(Me.txtPayablesSort)
        Me.grpAccounts.Controls.Add(Me.txtCreditCardSort)
        Me.grpAccounts.Controls.Add(Me.chkAccounts)
        Me.grpAccounts.Location = New System.Drawing.Point(435, 326)
        Me.grpAccounts.Name = "grpAccounts"
        Me.grpAccounts.Size = New System.Drawing.Size(460, 92)
        Me.grpAccounts.TabIndex = 8
        Me.grpAccounts.TabStop = False
        Me.grpAccounts.Text = "Accounts"
        '
        'chkAccountsReceivables
        '
        Me.chkAccountsReceivables.Location = New System.Drawing.Point(246, 29)
        Me.chkAccountsReceivables.Name = "chkAccountsReceivables"
        Me.chkAccountsReceivables.Size = New System.Drawing.Size(144, 18)
        Me.chkAccountsReceivables.TabIndex = 10
        Me.chkAccountsReceivables.Tag = "Receivables"
        Me.chkAccountsReceivables.Text = "Receivables"
        Me.chkAccountsReceivables.UseVisualStyleBackColor = True
        '
        'chkAccountsCreditCardReceivables
        '
        Me.chkAccountsCreditCardReceivables.Location = New System.Drawing.Point(6, 56)
        Me.chkAccountsCreditCardReceivables.Name = "chkAccountsCreditCardReceivables"
        Me.chkAccountsCreditCardReceivables.Size = New System.Drawing.Size(137, 17)
        Me.chkAccountsCreditCardReceivables.TabIndex = 10
        Me.chkAccountsCreditCardReceivables.Tag = "CreditCardReceivables"
        Me.chkAccountsCreditCardReceivables.Text = "Credit card receivables"
        Me.chkAccountsCreditCardReceivables.UseVisualStyleBackColor = True
        '
        'txtReceivablesSort
        '
        Me.txtReceivablesSort.Location = New System.Drawing.Point(407, 25)
        Me.txtReceivablesSort.Name = "txtReceivablesSort"
        Me.txtReceivablesSort.Size = New System.Drawing.Size(35, 20)
        Me.txtReceivablesSort.TabIndex = 11
        Me.txtReceivablesSort.Tag = "Receivables"
        Me.txtReceivablesSort.Text = "0"
        Me.txtReceivablesSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAccountSort
        '
        Me.txtAccountSort.Location = New System.Drawing.Point(88, 1)
        Me.txtAccountSort.Name = "txtAccountSort"
        Me.txtAccountSort.Size = New System.Drawing.Size(35, 20)
        Me.txtAccountSort.TabIndex = 11
        Me.txtAccountSort.Tag = "Accounts"
        Me.txtAccountSort.Text = "0"
        Me.txtAccountSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkAccountsPayables
        '
        Me.chkAccountsPayables.Location = New System.Drawing.Point(6, 27)
        Me.chkAccountsPayables.Name = "chkAccountsPayables"
        Me.chkAccountsPayables.Size = New System.Drawing.Size(137, 18)
        Me.chkAccountsPayables.TabIndex = 10
        Me.chkAccountsPayables.Tag = "Payables"
        Me.chkAccountsPayables.Text = "Payables"
        Me.chkAccountsPayables.UseVisualStyleBackColor = True
        '
        'txtPayablesSort
        '
        Me.txtPayablesSort.Location = New System.Drawing.Point(162, 25)
        Me.txtPayablesSort.Name = "txtPayablesSort"
        Me.txtPayablesSort.Size = New System.Drawing.Size(35, 20)
        Me.txtPayablesSort.TabIndex = 11
        Me.txtPayablesSort.Tag = "Payables"
        Me.txtPayablesSort.Text = "0"
        Me.txtPayablesSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCreditCardSort
        '
        Me.txtCreditCardSort.Location = New System.Drawing.Point(162, 54)
        Me.txtCreditCardSort.Name = "txtCreditCardSort"
        Me.txtCreditCardSort.Size = New System.Drawing.Size(35, 20)
        Me.txtCreditCardSort.TabIndex = 11
        Me.txtCreditCardSort.Tag = "CreditCardReceivables"
        Me.txtCreditCardSort.Text = "0"
        Me.txtCreditCardSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkAccounts
        '
        Me.chkAccounts.AutoSize = True
        Me.chkAccounts.Location = New System.Drawing.Point(63, 0)
        Me.chkAccounts.Name = "chkAccounts"
        Me.chkAccounts.Size = New System.Drawing.Size(15, 14)
        Me.chkAccounts.TabIndex = 9
        Me.chkAccounts.Tag = "Accounts"
        Me.chkAccounts.UseVisualStyleBackColor = True
        '
        'grpCustomerClub
        '
        Me.grpCustomerClub.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grpCustomerClub.Controls.Add(Me.chkCustomerClubBestCustomers)
        Me.grpCustomerClub.Controls.Add(Me.chkCustomerClub)
        Me.grpCustomerClub.Controls.Add(Me.txtCustomerClubSort)
        Me.grpCustomerClub.Controls.Add(Me.txtBestCustomersSort)
        Me.grpCustomerClub.Location = New System.Drawing.Point(435, 256)
        Me.grpCustomerClub.Name = "grpCustomerClub"
        Me.grpCustomerClub.Size = New System.Drawing.Size(460, 64)
        Me.grpCustomerClub.TabIndex = 8
        Me.grpCustomerClub.TabStop = False
        Me.grpCustomerClub.Text = "Customer club"
        '
        'chkCustomerClubBestCustomers
        '
        Me.chkCustomerClubBestCustomers.Location = New System.Drawing.Point(6, 28)
        Me.chkCustomerClubBestCustomers.Name = "chkCustomerClubBestCustomers"
        Me.chkCustomerClubBestCustomers.Size = New System.Drawing.Size(143, 17)
        Me.chkCustomerClubBestCustomers.TabIndex = 10
        Me.chkCustomerClubBestCustomers.Tag = "BestCustomers"
        Me.chkCustomerClubBestCustomers.Text = "Best 10 customers"
        Me.chkCustomerClubBestCustomers.UseVisualStyleBackColor = True
        '
        'chkCustomerClub
        '
        Me.chkCustomerClub.AutoSize = True
        Me.chkCustomerClub.Location = New System.Drawing.Point(87, 0)
        Me.chkCustomerClub.Name = "chkCustomerClub"
        Me.chkCustomerClub.Size = New System.Drawing.Size(15, 14)
        Me.chkCustomerClub.TabIndex = 9
        Me.chkCustomerClub.Tag = "CustomerClub"
        Me.chkCustomerClub.UseVisualStyleBackColor = True
        '
        'txtCustomerClubSort
        '
        Me.txtCustomerClubSort.Location = New System.Drawing.Point(108, 0)
        Me.txtCustomerClubSort.Name = "txtCustomerClubSort"
        Me.txtCustomerClubSort.Size = New System.Drawing.Size(35, 20)
        Me.txtCustomerClubSort.TabIndex = 11
        Me.txtCustomerClubSort.Tag = "CustomerClub"
        Me.txtCustomerClubSort.Text = "0"
        Me.txtCustomerClubSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBestCustomersSort
        '
        Me.txtBestCustomersSort.Location = New System.Drawing.Point(162, 25)
        Me.txtBestCustomersSort.Name = "txtBestCustomersSort"
        Me.txtBestCustomersSort.Size = New System.Drawing.Size(35, 20)
        Me.txtBestCustomersSort.TabIndex = 11
        Me.txtBestCustomersSort.Tag = "BestCustomers"
        Me.txtBestCustomersSort.Text = "0"
        Me.txtBestCustomersSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1030, 550)
        Me.TabControl1.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grpAccounts)
        Me.TabPage1.Controls.Add(Me.grpCustomerClub)
        Me.TabPage1.Controls.Add(Me.grpInventory)
        Me.TabPage1.Controls.Add(Me.grpSales)
        Me.TabPage1.Controls.Add(Me.grpPurchase)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1022, 524)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dashboard Configuration"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'frmDashBoardConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.grpMaster)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmDashBoardConfiguration"
        Me.Text = "Dashboard Configuration"
        Me.Panel1.ResumeLayout(False)
        Me.grpMaster.ResumeLayout(False)
        Me.grpMaster.PerformLayout()
        Me.grpSales.ResumeLayout(False)
        Me.grpSales.PerformLayout()
        Me.grpPurchase.ResumeLayout(False)
        Me.grpPurchase.PerformLayout()
        Me.grpInventory.ResumeLayout(False)
        Me.grpInventory.PerformLayout()
        Me.grpStockRatio.ResumeLayout(False)
        Me.grpStockRatio.PerformLayout()
        Me.grpInventoryTurns.ResumeLayout(False)
        Me.grpInventoryTurns.PerformLayout()
        Me.grpAccounts.ResumeLayout(False)
        Me.grpAccounts.PerformLayout()
        Me.grpCustomerClub.ResumeLayout(False)
        Me.grpCustomerClub.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents grpMaster As System.Windows.Forms.GroupBox
    Friend WithEvents chkMaster As System.Windows.Forms.CheckBox
    Friend WithEvents chkMasterCustomers As System.Windows.Forms.CheckBox
    Friend WithEvents chkMasterSuppliers As System.Windows.Forms.CheckBox
    Friend WithEvents chkMasterSKUs As System.Windows.Forms.CheckBox
    Friend WithEvents chkMasterProducts As System.Windows.Forms.CheckBox
    Friend WithEvents grpSales As System.Windows.Forms.GroupBox
    Friend WithEvents chkSalesWeeklySalesGraph As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesBestSaleShop As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesLastWeekSale As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesBestProducts As System.Windows.Forms.CheckBox
    Friend WithEvents chkSales As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesMonthlySalesGraph As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesLastMonthSales As System.Windows.Forms.CheckBox
    Friend WithEvents grpPurchase As System.Windows.Forms.GroupBox
    Friend WithEvents chkPurchaseMonthlyPurchaseGraph As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchaseWeeklyPurchaseGraph As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchaseBestPurchaseShop As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchaseLastMonthPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchaseLastWeekPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchaseBestProducts As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents grpInventory As System.Windows.Forms.GroupBox
    Friend WithEvents chkInventoryAtCost As System.Windows.Forms.CheckBox
    Friend WithEvents chkInventoryAtRetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkInventoryTotalInventory As System.Windows.Forms.CheckBox
    Friend WithEvents chkInventory As System.Windows.Forms.CheckBox
    Friend WithEvents chkInventoryTurns As System.Windows.Forms.CheckBox
    Friend WithEvents chkSalesToStockRatio As System.Windows.Forms.CheckBox
    Friend WithEvents grpAccounts As System.Windows.Forms.GroupBox
    Friend WithEvents chkAccountsReceivables As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccountsCreditCardReceivables As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccountsPayables As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccounts As System.Windows.Forms.CheckBox
    Friend WithEvents grpCustomerClub As System.Windows.Forms.GroupBox
    Friend WithEvents chkCustomerClubBestCustomers As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomerClub As System.Windows.Forms.CheckBox
    Friend WithEvents grpInventoryTurns As System.Windows.Forms.GroupBox
    Friend WithEvents grpStockRatio As System.Windows.Forms.GroupBox
    Friend WithEvents optRatioYear As System.Windows.Forms.RadioButton
    Friend WithEvents optRatioQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents optRatioMonth As System.Windows.Forms.RadioButton
    Friend WithEvents optInventoryTurnYear As System.Windows.Forms.RadioButton
    Friend WithEvents optInventoryTurnQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents optInventoryTurnMonth As System.Windows.Forms.RadioButton
    Friend WithEvents txtNoOfCustomersSort As System.Windows.Forms.TextBox
    Friend WithEvents txtNoOfSuppliersSort As System.Windows.Forms.TextBox
    Friend WithEvents txtNoOfSKUsSort As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterSort As System.Windows.Forms.TextBox
    Friend WithEvents txtNoOfProductsSort As System.Windows.Forms.TextBox
    Friend WithEvents txtLastMonthSalesSort As System.Windows.Forms.TextBox
    Friend WithEvents txtLastWeekSalesSort As System.Windows.Forms.TextBox
    Friend WithEvents txtBestProductsSalesSort As System.Windows.Forms.TextBox
    Friend WithEvents txtMonthlySalesGraphSort As System.Windows.Forms.TextBox
    Friend WithEvents txtWeeklySalesGraphSort As System.Windows.Forms.TextBox
    Friend WithEvents txtBestSalesShopSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventoryTurnsSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventoryAtRetailSort As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalInventorySort As System.Windows.Forms.TextBox
    Friend WithEvents txtMonthlyPurchaseGraphSort As System.Windows.Forms.TextBox
    Friend WithEvents txtWeeklyPurchaseGraphSort As System.Windows.Forms.TextBox
    Friend WithEvents txtBestPurchaseShopSort As System.Windows.Forms.TextBox
    Friend WithEvents txtSalesToStockRatioSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventoryAtCostSort As System.Windows.Forms.TextBox
    Friend WithEvents txtSalesSort As System.Windows.Forms.TextBox
    Friend WithEvents txtRatioMonthSort As System.Windows.Forms.TextBox
    Friend WithEvents txtRatioQuarterSort As System.Windows.Forms.TextBox
    Friend WithEvents txtRatioYearSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventoryTurnsMonthSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventoryTrunsYearSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventoryTurnsQuarterSort As System.Windows.Forms.TextBox
    Friend WithEvents txtPurchaseSort As System.Windows.Forms.TextBox
    Friend WithEvents txtInventorySort As System.Windows.Forms.TextBox
    Friend WithEvents txtReceivablesSort As System.Windows.Forms.TextBox
    Friend WithEvents txtAccountSort As System.Windows.Forms.TextBox
    Friend WithEvents txtPayablesSort As System.Windows.Forms.TextBox
    Friend WithEvents txtCreditCardSort As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerClubSort As System.Windows.Forms.TextBox
    Friend WithEvents txtBestCustomersSort As System.Windows.Forms.TextBox
    Friend WithEvents txtLastMonthPurchaseSort As System.Windows.Forms.TextBox
    Friend WithEvents txtLastWeekPurchaseSort As System.Windows.Forms.TextBox
    Friend WithEvents txtBestProductsPurchaseSort As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
End Class
