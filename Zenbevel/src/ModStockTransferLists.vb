Imports DAL
Imports Utility.Utility

''' <summary>
''' The lists the stock transfer screens read back from the program's hash table, under the names
''' they use: the line items, the user's shops, all shops, the head office users, the SKUs and the
''' product attributes of the report criteria control. The line item, shop and attribute lists
''' start with a placeholder row (gstrComboZeroIndexString, ID 0): the screens take index 0 as
''' nothing chosen, or remove the row before listing. Loaded at sign-in after the other lists.
''' </summary>
Public Module ModStockTransferLists

    Public Sub AddStockTransferListsToHashTable()
        Dim dtLineItems As DataTable = New LineItemDAL().GetAll("", UserShopID(), UserGroupType())
        SetSTRList(WithPlaceholder(dtLineItems, "Line Item Name", "Line Item ID"), _
            EnumHashTableKeyConstants.LineItemData, EnumHashTableKeyConstants.lstLineItems, _
            EnumHashTableKeyConstants.LineItemTable_HashTable, EnumHashTableKeyConstants.LineItem, _
            EnumHashTableKeyConstants.gProductsListHashKey)

        ' The signed-in user's shops, as the screens' shop combos take them.
        SetSTRList(WithPlaceholder(New SecurityUserDAL().GetUserShops(gObjUserInfo), "Shop", "Shop ID"), _
            EnumHashTableKeyConstants.Shops, EnumHashTableKeyConstants.Shop)

        SetSTRList(WithPlaceholder(ShopNames(), "Shop", "Shop ID"), _
            EnumHashTableKeyConstants.ShopNameTable_HashTable, EnumHashTableKeyConstants.lstFromShop, _
            EnumHashTableKeyConstants.ShopNameSTR, EnumHashTableKeyConstants.ShopList)

        SetSTRList(New SecurityUserDAL().GetUserList(), EnumHashTableKeyConstants.usertable_HashTable)

        ' The SKUs the STR file loader looks codes up in: the product help's SKU list.
        SetSTRList(HashList(EnumHashTableKeyConstants.GetSKUList), EnumHashTableKeyConstants.productSTRHelpTable_HashTable)

        ' The product attributes the report criteria control (uiCtrlReportCriteria) of the screens
        ' lists: categories, product groups, age groups (product variable 1) and genders (variable 4).
        SetSTRList(WithPlaceholder(HashList(EnumHashTableKeyConstants.GetCategoryList), "Category Name", "Category ID"), _
            EnumHashTableKeyConstants.gCategoryListHashKey)
        SetSTRList(WithPlaceholder(HashList(EnumHashTableKeyConstants.GetProductGroupList), "Product Group Name", "Product Group ID"), _
            EnumHashTableKeyConstants.gProductGroupListHashKey)
        SetSTRList(WithPlaceholder(HashList(EnumHashTableKeyConstants.GetProductVariable1List), GetSystemConfigurationValue("Age Group") & " Name", "ProductVariable1 ID"), _
            EnumHashTableKeyConstants.gAgeGroupListHashKey)
        SetSTRList(WithPlaceholder(HashList(EnumHashTableKeyConstants.GetProductVariable4List), GetSystemConfigurationValue("Product Gender") & " Name", "ProductVariable4 ID"), _
            EnumHashTableKeyConstants.gGenderListHashKey)
    End Sub

    ''' <summary>A list FillApplicationHashTable loaded before this one.</summary>
    Private Function HashList(ByVal Key As EnumHashTableKeyConstants) As DataTable
        Return CType(gObjMyAppHashTable(Key.ToString), DataTable)
    End Function

    Private Sub SetSTRList(ByVal dtList As DataTable, ByVal ParamArray Keys() As EnumHashTableKeyConstants)
        For Each Key As EnumHashTableKeyConstants In Keys
            gObjMyAppHashTable(Key.ToString) = dtList
        Next
    End Sub

    ''' <summary>Every shop as "[code]   name" (Shop), with its ID, code and name, in sort order.</summary>
    Private Function ShopNames() As DataTable
        Dim dtShops As New DataTable
        dtShops.Columns.Add("Shop Code", GetType(String))
        dtShops.Columns.Add("Shop Name", GetType(String))
        dtShops.Columns.Add("Shop", GetType(String))
        dtShops.Columns.Add("Shop ID", GetType(Integer))
        dtShops.Columns.Add("Sort Order", GetType(Integer))
        For Each drShop As DataRow In New ShopDAL().GetAll().Select("", "[Sort Order], [Shop Name]")
            dtShops.Rows.Add(drShop("Shop Code"), drShop("Shop Name"), "[" & drShop("Shop Code").ToString & "]   " & drShop("Shop Name").ToString, _
                drShop("Shop ID"), Val("" & drShop("Sort Order")))
        Next
        Return dtShops
    End Function

    Private Function UserShopID() As Integer
        If gObjUserInfo Is Nothing OrElse gObjUserInfo.ShopInfo Is Nothing Then Return 0
        Return gObjUserInfo.ShopInfo.ShopID
    End Function

    Private Function UserGroupType() As String
        If gObjUserInfo Is Nothing OrElse gObjUserInfo.GroupInfo Is Nothing Then Return "1"
        Return gObjUserInfo.GroupInfo.GroupType.ToString
    End Function

End Module
