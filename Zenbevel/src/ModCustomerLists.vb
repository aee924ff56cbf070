Imports DAL
Imports Utility.Utility

''' <summary>
''' The lists the customer and membership screens read back from the program's hash table, under
''' the names they use: customer (card) types, cities, areas, genders, membership groups, credit
''' cards, the common membership settings (fee, card expiry), the shops and the GL accounts. Combo
''' lists start with a placeholder row (gstrComboZeroIndexString, ID 0), which the screens take as
''' nothing chosen or remove; the city list of the letters screen is a selection list and has none.
''' Loaded at sign-in after the other lists.
''' </summary>
Public Module ModCustomerLists

    Public Sub AddCustomerListsToHashTable()
        Dim dtCities As DataTable = New CityDAL().GetAll()
        SetList(WithPlaceholder(dtCities, "City Name", "City ID"), _
            EnumHashTableKeyConstants.EnumCITY, EnumHashTableKeyConstants.CITIES_LIST, EnumHashTableKeyConstants.hst_CityArea)
        SetList(dtCities, EnumHashTableKeyConstants.CityInfo)
        SetList(WithPlaceholder(New AreaDAL().GetAll(), "Area Name", "Area ID"), _
            EnumHashTableKeyConstants.AreaInfo, EnumHashTableKeyConstants.AREAS_LIST, EnumHashTableKeyConstants.hst_CityAreaDetail)

        Dim objCBO As New CBOCollectionDAL
        SetList(WithPlaceholder(objCBO.GetGenderList(), "Gender Title", "Gender ID"), _
            EnumHashTableKeyConstants.Gender, EnumHashTableKeyConstants.hst_Gender)
        SetList(WithPlaceholder(objCBO.GetMemberShipGroups(), "Member Ship Group Name", "Member Ship Group ID"), _
            EnumHashTableKeyConstants.MemberShip_Group, EnumHashTableKeyConstants.hst_CustomerGroup)
        SetList(WithPlaceholder(New CreditCardDAL().GetAll(), "Credit Card Name", "Credit Card ID"), _
            EnumHashTableKeyConstants.CREDIT_CARD)
        ' Membership fee, renewal fee and card expiry: the screens read the first row.
        SetList(objCBO.GetMushroomCommonList(), _
            EnumHashTableKeyConstants.MembershipFee, EnumHashTableKeyConstants.hst_ShopSetting, EnumHashTableKeyConstants.ApplicationInfo_HasTable)

        Dim dtShops As DataTable = New ShopDAL().GetAll()
        SetList(dtShops, EnumHashTableKeyConstants.hst_Shop)
        ' The signed-in user's shops (ShopInfo, which the point of sale lists publish) also carry
        ' their membership code, which the customer screen reads from it.
        Dim dtUserShops As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.GetUserShopList.ToString), DataTable)
        If dtUserShops IsNot Nothing AndAlso Not dtUserShops.Columns.Contains("Shop Membership Code") Then
            dtUserShops.Columns.Add("Shop Membership Code", GetType(String))
            For Each drShop As DataRow In dtUserShops.Rows
                Dim drFound() As DataRow = dtShops.Select("[Shop ID] = " & Val("" & drShop("Shop ID")))
                If drFound.Length > 0 Then drShop("Shop Membership Code") = drFound(0)("Shop Membership Code")
            Next
        End If
        SetList(WithPlaceholder(dtShops, "Shop Name", "Shop ID"), EnumHashTableKeyConstants.ShopInfo_HasTable)
        ' Every shop as "[code]   name" with its placeholder, as the stock transfer lists hold it.
        SetList(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopNameTable_HashTable.ToString), DataTable), EnumHashTableKeyConstants.eShops)

        SetList(New GLAccountDAL().GetAll(), EnumHashTableKeyConstants.ChartOfAccounts)
    End Sub

    ''' <summary>
    ''' The customer (card) types with their placeholder, from the type list AddCustomerTypeListToHashTable
    ''' has just read (at sign-in, and when the customer types screen lists them again).
    ''' </summary>
    Public Sub AddCustomerTypeListsToHashTable(ByVal dtTypes As DataTable)
        SetList(WithPlaceholder(dtTypes, "Customer Type Name", "Customer Type ID"), _
            EnumHashTableKeyConstants.CUSTOMER_TYPE, EnumHashTableKeyConstants.CustomerType_HashTable, _
            EnumHashTableKeyConstants.hst_CustomerType, EnumHashTableKeyConstants.MembershipType)
    End Sub



End Module
