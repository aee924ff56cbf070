''' <summary>
''' The menu items of the product definition, product search, cost price list and discount screens
''' (see MDIParent1.Products.vb).
''' </summary>
Partial Public Class MDIParent1

    Private Sub AddMenuProductDefinition()
        AddFormMenuItem(mnuInventoryMgmt, "frmDefProduct", "Product Definition", Function() New frmDefProduct)
    End Sub

    Private Sub AddMenuSearchProduct()
        AddFormMenuItem(mnuInventoryMgmt, "frmSearchProduct", "Search Product", Function() New frmSearchProduct)
    End Sub

    Private Sub AddMenuCostPriceList()
        AddFormMenuItem(mnuInventoryMgmt, "frmChangeProductCostPrice", "Change Product Cost Price (Product List)", Function() New frmChangeProductCostPrice11)
    End Sub

    Private Sub AddMenuDiscounts()
        AddFormMenuItem(mnuInventoryMgmt, "frmDiscounts", "Discount", Function() New frmDiscounts)
    End Sub

End Class
