Imports DAL
Imports Utility.Utility

''' <summary>
''' The lists the configuration screens read back from the program's hash table, under the names
''' they use: cities, areas, shop priorities, groups and types and employee types (shop definition,
''' shop filter, e-mail), the security groups (toolbar customisation, group shop rights), the
''' system configuration's option lists, suppliers, GL locations, the configuration itself and the
''' products (which lock the product code format once any exist). Combo lists start with a
''' placeholder row (gstrComboZeroIndexString, ID 0), which the screens take as nothing chosen or
''' remove; the shop filter's lists start with an "All" row, which it removes. The main window
''' loads them when it opens, after the sign-in lists.
''' </summary>
Public Module ModConfigurationLists

    Public Sub AddConfigurationListsToHashTable()
        Dim dtCities As DataTable = New CityDAL().GetAll()
        SetList(WithPlaceholder(dtCities, "City Name", "City ID"), _
            EnumHashTableKeyConstants.City, EnumHashTableKeyConstants.Cities)
        SetList(WithPlaceholder(dtCities, "City Name", "City ID", "All"), EnumHashTableKeyConstants.allCitiesList)
        SetList(WithPlaceholder(New AreaDAL().GetAll(), "Area Name", "Area ID"), EnumHashTableKeyConstants.Areas)

        SetList(WithPlaceholder(New ShopPriorityDAL().GetAll(), "Priority Name", "Priority ID"), EnumHashTableKeyConstants.Priority)
        Dim dtShopGroups As DataTable = New ShopGroupDAL().GetAll()
        SetList(WithPlaceholder(dtShopGroups, "Group Name", "Shop Group ID"), EnumHashTableKeyConstants.GroupName)
        SetList(WithPlaceholder(dtShopGroups, "Group Name", "Shop Group ID", "All"), EnumHashTableKeyConstants.allShopGroupsList)
        Dim dtShopTypes As DataTable = New ShopTypeDAL().GetAll()
        SetList(WithPlaceholder(dtShopTypes, "Type Name", "Shop Type ID"), EnumHashTableKeyConstants.ShopType)
        SetList(WithPlaceholder(dtShopTypes, "Type Name", "Shop Type ID", "All"), EnumHashTableKeyConstants.allShopTypesList)
        SetList(WithPlaceholder(New EmployeeTypeDAL().GetAll(), "Employee Type Name", "Employee Type ID"), EnumHashTableKeyConstants.EmployeeType)

        ' The security groups; Type tells the head office groups (all or selected shops) from the
        ' shop groups.
        Dim dtGroups As DataTable = New DALReports().GetDataTable("SELECT GROUP_ID AS [Group ID], group_name AS [Group Name], GROUP_TYPE AS [Group Type], " & _
            "CASE WHEN GROUP_TYPE = 3 THEN 'Shop' ELSE 'HO' END AS [Type] FROM tblSecurityGroup ORDER BY group_name")
        SetList(WithPlaceholder(dtGroups, "Group Name", "Group ID"), _
            EnumHashTableKeyConstants.SecurityUserGroups, EnumHashTableKeyConstants.FromGroups)

        ' The option lists of the system configuration.
        Dim objCBO As New CBOCollectionDAL
        SetList(WithPlaceholder(objCBO.GetStrPrintOptionsList(), "Str Print Option Title", "Str Print Option ID"), EnumHashTableKeyConstants.HashTableStrPrintOptions)
        SetList(WithPlaceholder(objCBO.GetProductHelpScreenList(), "Product Help Screen Title", "Product Help Screen ID"), EnumHashTableKeyConstants.HashTableProductHelpScreenValues)
        SetList(WithPlaceholder(objCBO.GetEntrySequenceList(), "Entry Sequence Title", "Entry Sequence ID"), EnumHashTableKeyConstants.HashTableEntrySequence)
        SetList(WithPlaceholder(objCBO.GetShopAccountTypeList(), "Shop Account Type Title", "Shop Account Type ID"), EnumHashTableKeyConstants.HashTableShopAccountTypeValues)
        SetList(WithPlaceholder(objCBO.GetProductCodeDataTypeList(), "Product Code Data Type Title", "Product Code Data Type ID"), EnumHashTableKeyConstants.HashTableProductCodedataTypeValues)
        SetList(WithPlaceholder(objCBO.GetRetailPriceMethodologyList(), "Retail Price Methodology Title", "Retail Price Methodology ID"), EnumHashTableKeyConstants.HashTableRetailPriceMethodologyID)
        SetList(WithPlaceholder(objCBO.GetScanningModes(), "Scanning Mode Name", "Scanning Mode ID"), EnumHashTableKeyConstants.HashTableValuesForScanningMode)
        SetList(WithPlaceholder(New SupplierDAL().GetAll(), "Supplier Name", "Supplier ID"), EnumHashTableKeyConstants.HashTableSupplierValues)

        ' The common settings (membership fees and card expiry) and lists loaded at sign-in, under the
        ' names the system configuration reads them by.
        SetList(objCBO.GetMushroomCommonList(), EnumHashTableKeyConstants.SystemConfiguration)
        SetList(objCBO.GetGLLocationList(), EnumHashTableKeyConstants.Locations)
        SetList(New ProductDAL().GetAll(), EnumHashTableKeyConstants.ProductProgramStock)
    End Sub



End Module
