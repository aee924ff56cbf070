''' <summary>
''' The products, prices and discounts screen group: the items of mnuInventoryMgmt. Each opens its
''' screen as a child of the main window through ShowForm. Screens that another screen opens have no
''' item here.
''' </summary>
Partial Public Class MDIParent1

    ''' <summary>
    ''' Called from the constructor after AddMenuConfiguration. The drop-down order of
    ''' mnuInventoryMgmt is the order of the calls below, separators included. Each item's Name is
    ''' "mnu" plus its screen name without a leading "frm", so frmDefLineItem gives mnuDefLineItem.
    ''' Its Tag keeps the full screen name, which ApplyMenuRights checks and a customised toolbar
    ''' button matches, ignoring case.
    ''' </summary>
    Private Sub AddMenuProducts()
        ' Adds Product Definition as the first item through
        ' MDIParent1.ProductDefinitionSearchAndPricing.vb. Because of the partial hooks at the end
        ' of this file, these four calls can be dropped without changing any other line here.
        AddMenuProductDefinition()
        AddMenuSeparator(mnuInventoryMgmt)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefLineItem", "Line Item", Function() New frmDefLineItem)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefCategory", "Category", Function() New frmDefCategory)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefSubCategory", "Sub Category", Function() New frmDefSubCategory)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefProductGroups", "Product Groups", Function() New frmDefProductGroups)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefSizes", "Sizes", Function() New frmDefSizes)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefCombinitions", "Combinations", Function() New frmDefCombinitions)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefCalendarSeason", "Calendar Season", Function() New frmDefCalendarSeason)
        ' Unlike the screen names around it, frmProductVariable1 has no "Def", so its item is
        ' mnuProductVariable1 and its Tag and rights key are frmProductVariable1. Its caption
        ' "Product Group" is not the same as the "Product Groups" caption of frmDefProductGroups
        ' above.
        AddFormMenuItem(mnuInventoryMgmt, "frmProductVariable1", "Product Group", Function() New frmProductVariable1)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefProductVariable2", "Packaging Type", Function() New frmDefProductVariable2)
        ' The screen name is used as it stands. FindFormMenuItem ignores case but otherwise
        ' compares letter by letter, so a saved toolbar link must spell it exactly this way.
        AddFormMenuItem(mnuInventoryMgmt, "frmDefProdcutVariable3", "Product Variable 3", Function() New frmDefProdcutVariable3)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefProductVariable4", "Product Variable 4", Function() New frmDefProductVariable4)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefProductVariable5", "Product Variable 5", Function() New frmDefProductVariable5)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefTemplate", "Product Template", Function() New frmDefTemplate)
        AddMenuSeparator(mnuInventoryMgmt)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductBarcodes", "Product Barcodes", Function() New frmProductBarcodes)
        AddMenuSearchProduct()
        AddFormMenuItem(mnuInventoryMgmt, "frmTouchProduct", "Touch Screen", Function() New frmTouchProduct)
        AddMenuSeparator(mnuInventoryMgmt)
        AddFormMenuItem(mnuInventoryMgmt, "frmChangeProductNo", "Change Product No", Function() New frmChangeProductNo)
        ' This item and the list item added by AddMenuCostPriceList both carry the Tag
        ' frmChangeProductCostPrice. So one right enables both, and both get the Name
        ' mnuChangeProductCostPrice. A toolbar button linked to that screen name finds this item,
        ' since FindFormMenuItem returns the first match in menu order.
        AddFormMenuItem(mnuInventoryMgmt, "frmChangeProductCostPrice", "Change Product Cost Price", Function() New frmChangeProductCostPrice)
        ' Adds the list variant: its lambda builds frmChangeProductCostPrice11, while its Tag
        ' stays frmChangeProductCostPrice.
        AddMenuCostPriceList()
        AddFormMenuItem(mnuInventoryMgmt, "frmSetProductStatus", "Set Product Status", Function() New frmSetProductStatus)
        AddFormMenuItem(mnuInventoryMgmt, "frmSetItemAverageCostPrice", "Set Item Average Cost Price", Function() New frmSetItemAverageCostPrice)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductRetailPriceChange", "Set Product Retail Price", Function() New frmProductRetailPriceChange)
        AddFormMenuItem(mnuInventoryMgmt, "frmUpdateProductInformation", "Update Product Information", Function() New frmUpdateProductInformation)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductsShifting", "Moving Products b/w lines items", Function() New frmProductsShifting)
        AddMenuSeparator(mnuInventoryMgmt)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductLoader", "Product Loader", Function() New frmProductLoader)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductLoder_Medicine", "Product Loader For Medicine", Function() New frmProductLoder_Medicine)
        AddFormMenuItem(mnuInventoryMgmt, "frmFileConvertor", "File Convertor", Function() New frmFileConvertor)
        AddFormMenuItem(mnuInventoryMgmt, "frmDuplicateProducts", "Find Duplicate Products", Function() New frmDuplicateProducts)
        AddFormMenuItem(mnuInventoryMgmt, "frmEmptyProducts", "Find Empty Products", Function() New frmEmptyProducts)
        AddMenuSeparator(mnuInventoryMgmt)
        ' Block Products opens frmBlockProducts. The D-11 report in MDIParent1.StockAudit.vb uses
        ' the separate screen name frmRptBlockProducts, so each has its own right.
        AddFormMenuItem(mnuInventoryMgmt, "frmBlockProducts", "Block Products", Function() New frmBlockProducts)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductInventoryLevelAndBlock", "Inventory Level Manual", Function() New frmProductInventoryLevelAndBlock)
        AddFormMenuItem(mnuInventoryMgmt, "frmInventoryLevelTemplate", "Inventory Level Templates", Function() New frmInventoryLevelTemplate)
        AddMenuSeparator(mnuInventoryMgmt)
        AddFormMenuItem(mnuInventoryMgmt, "frmProductAssemblyCreationDismantling", "Product Assembly Creation/Dismantling", Function() New frmProductAssemblyCreationDismantling)
        AddFormMenuItem(mnuInventoryMgmt, "frmAutoAssemblyCreation", "Auto Assembly Creation", Function() New frmAutoAssemblyCreation)
        AddMenuSeparator(mnuInventoryMgmt)
        AddFormMenuItem(mnuInventoryMgmt, "frmUndefinedPrice", "Undefined Price", Function() New frmUndefinedPrice)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefShopPrices", "Defination of Shop based prices", Function() New frmDefShopPrices)
        AddFormMenuItem(mnuInventoryMgmt, "frmDefCustomerPrices", "Customer's Types Based Product Prices", Function() New frmDefCustomerPrices)
        AddFormMenuItem(mnuInventoryMgmt, "frmCutPieceDiscount", "Cut Piece Discount", Function() New frmCutPieceDiscount)
        ' Discount is added last, after the price items, through the other part file.
        AddMenuDiscounts()
    End Sub

    ' The items of these four screens are added by MDIParent1.ProductDefinitionSearchAndPricing.vb;
    ' without that file in the build these calls are dropped.
    Partial Private Sub AddMenuProductDefinition()
    End Sub

    Partial Private Sub AddMenuSearchProduct()
    End Sub

    Partial Private Sub AddMenuCostPriceList()
    End Sub

    Partial Private Sub AddMenuDiscounts()
    End Sub

End Class
