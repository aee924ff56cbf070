Imports DAL

' The lists the stock transfer screens read at sign-in (ModStockTransferLists): line items and shops
' start with the placeholder row that the screens take as nothing chosen (index 0, ID 0).
Public Class STRListTests

    <Fact>
    Public Sub ShopAndLineItemListsStartWithThePlaceholder()
        ' Configuration, pre-login variables and a signed-in user are in place before the lists
        ' load. The new line item makes sure the line-item list has at least one real row after
        ' its placeholder.
        ProductData.LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        ProductData.NewLineItem()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.AddSKUListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddCategoryListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddProductGroupListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddProductVariable1ListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddProductVariable4ListToHashTable()
        Zenbevel.ModStockTransferLists.AddStockTransferListsToHashTable()

        ' The shop name table starts with the placeholder row: the combo's zero-index text with
        ' Shop ID 0. The warehouse's display text is its code in brackets, three spaces, then its
        ' name.
        Dim dtShops As DataTable = Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ShopNameTable_HashTable.ToString)
        Assert.Equal(Utility.ModUtlVariables.gstrComboZeroIndexString, dtShops.Rows(0)("Shop").ToString)
        Assert.Equal(0, CInt(dtShops.Rows(0)("Shop ID")))
        Dim drWarehouse() As DataRow = dtShops.Select("[Shop ID] = " & StockTransferData.Warehouse)
        Assert.Equal("[WH]   Main Warehouse", drWarehouse(0)("Shop").ToString)
        Assert.Equal("WH", drWarehouse(0)("Shop Code").ToString)

        ' The Shops table also starts with ID 0, and at least one real shop must follow it.
        Dim dtUserShops As DataTable = Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.Shops.ToString)
        Assert.Equal(0, CInt(dtUserShops.Rows(0)("Shop ID")))
        Assert.True(dtUserShops.Rows.Count > 1)

        ' The line-item list opens with the same placeholder text, followed by real line items.
        Dim dtLineItems As DataTable = Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.lstLineItems.ToString)
        Assert.Equal(Utility.ModUtlVariables.gstrComboZeroIndexString, dtLineItems.Rows(0)("Line Item Name").ToString)
        Assert.True(dtLineItems.Rows.Count > 1)
    End Sub

End Class
