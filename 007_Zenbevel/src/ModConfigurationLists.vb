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
        SetConfigList(WithFirstRow(dtCities, "City Name", "City ID", gstrComboZeroIndexString), _
            EnumHashTableKeyConstants.City, EnumHashTableKeyConstants.Cities)
        SetConfigList(WithFirstRow(dtCities, "City Name", "City ID", "All"), EnumHashTableKeyConstants.allCitiesList)
        SetConfigList(WithFirstRow(New AreaDAL().GetAll(), "Area Name", "Area ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.Areas)

        SetConfigList(WithFirstRow(New ShopPriorityDAL().GetAll(), "Priority Name", "Priority ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.Priority)
        Dim dtShopGroups As DataTable = New ShopGroupDAL().GetAll()
        SetConfigList(WithFirstRow(dtShopGroups, "Group Name", "Shop Group ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.GroupName)
        SetConfigList(WithFirstRow(dtShopGroups, "Group Name", "Shop Group ID", "All"), EnumHashTableKeyConstants.allShopGroupsList)
        Dim dtShopTypes As DataTable = New ShopTypeDAL().GetAll()
        SetConfigList(WithFirstRow(dtShopTypes, "Type Name", "Shop Type ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.ShopType)
        SetConfigList(WithFirstRow(dtShopTypes, "Type Name", "Shop Type ID", "All"), EnumHashTableKeyConstants.allShopTypesList)
        SetConfigList(WithFirstRow(New EmployeeTypeDAL().GetAll(), "Employee Type Name", "Employee Type ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.EmployeeType)

        ' The security groups; Type tells the head office groups (all or selected shops) from the
        ' shop groups.
        Dim dtGroups As DataTable = New DALReports().GetDataTable("SELECT GROUP_ID AS [Group ID], group_name AS [Group Name], GROUP_TYPE AS [Group Type], " & _
            "CASE WHEN GROUP_TYPE = 3 THEN 'Shop' ELSE 'HO' END AS [Type] FROM tblSecurityGroup ORDER BY group_name")
        SetConfigList(WithFirstRow(dtGroups, "Group Name", "Group ID", gstrComboZeroIndexString), _
            EnumHashTableKeyConstants.SecurityUserGroups, EnumHashTableKeyConstants.FromGroups)

        ' The option lists of the system configuration.
        Dim objCBO As New CBOCollectionDAL
        SetConfigList(WithFirstRow(objCBO.GetStrPrintOptionsList(), "Str Print Option Title", "Str Print Option ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableStrPrintOptions)
        SetConfigList(WithFirstRow(objCBO.GetProductHelpScreenList(), "Product Help Screen Title", "Product Help Screen ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableProductHelpScreenValues)
        SetConfigList(WithFirstRow(objCBO.GetEntrySequenceList(), "Entry Sequence Title", "Entry Sequence ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableEntrySequence)
        SetConfigList(WithFirstRow(objCBO.GetShopAccountTypeList(), "Shop Account Type Title", "Shop Account Type ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableShopAccountTypeValues)
        SetConfigList(WithFirstRow(objCBO.GetProductCodeDataTypeList(), "Product Code Data Type Title", "Product Code Data Type ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableProductCodedataTypeValues)
        SetConfigList(WithFirstRow(objCBO.GetRetailPriceMethodologyList(), "Retail Price Methodology Title", "Retail Price Methodology ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableRetailPriceMethodologyID)
        SetConfigList(WithFirstRow(objCBO.GetScanningModes(), "Scanning Mode Name", "Scanning Mode ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableValuesForScanningMode)
        SetConfigList(WithFirstRow(New SupplierDAL().GetAll(), "Supplier Name", "Supplier ID", gstrComboZeroIndexString), EnumHashTableKeyConstants.HashTableSupplierValues)

        ' The common settings (membership fees and card expiry) and lists loaded at sign-in, under the
        ' names the system configuration reads them by.
        SetConfigList(objCBO.GetMushroomCommonList(), EnumHashTableKeyConstants.SystemConfiguration)
        SetConfigList(objCBO.GetGLLocationList(), EnumHashTableKeyConstants.Locations)
        SetConfigList(New ProductDAL().GetAll(), EnumHashTableKeyConstants.ProductProgramStock)
    End Sub

    Private Sub SetConfigList(ByVal dtList As DataTable, ByVal ParamArray Keys() As EnumHashTableKeyConstants)
        For Each Key As EnumHashTableKeyConstants In Keys
            gObjMyAppHashTable(Key.ToString) = dtList
        Next
    End Sub

    ''' <summary>A copy of dtList with a first row strFirst (ID 0) before the others.</summary>
    Private Function WithFirstRow(ByVal dtList As DataTable, ByVal strText As String, ByVal strID As String, ByVal strFirst As String) As DataTable
        Dim dtCopy As DataTable = dtList.Copy
        Dim drFirst As DataRow = dtCopy.NewRow
        For Each dc As DataColumn In dtCopy.Columns
            If dc.DataType Is GetType(String) Then drFirst(dc) = ""
        Next
        drFirst(strText) = strFirst
        drFirst(strID) = 0
        If dtCopy.Columns.Contains("Sort Order") Then drFirst("Sort Order") = 0
        dtCopy.Rows.InsertAt(drFirst, 0)
        Return dtCopy
    End Function

End Module
