Imports DAL
Imports Utility.Utility

''' <summary>
''' The lists the product screens read back from the program's hash table that no other sign-in list
''' holds, under the names they use: acquire types, purchase types, manufacturers, purchase units,
''' designs, the price actions (the rows of EnumCboActions after a "select" row), the discount types
''' and charge-to choices (after a "select" row, which the discount screen resets to), the customer types, the user's shops for the barcode labels and the
''' configuration list the product search reads the publisher's name from. The combo lists start with a
''' placeholder row (gstrComboZeroIndexString, ID 0). Loaded at sign-in after the other lists.
''' </summary>
Public Module ModProductLists

    Public Sub AddProductListsToHashTable()
        SetList(WithPlaceholder(New AcquireTypeDAL().GetAll(), "Acquire Type Name", "Acquire Type ID"), _
            EnumHashTableKeyConstants.AcquireType, EnumHashTableKeyConstants.HashAcquireType, EnumHashTableKeyConstants._HighPriorityAcquireTypeForAll)
        SetList(WithPlaceholder(New PurchaseTypeDAL().GetAll(), "Purchase Type Name", "Purchase Type ID"), _
            EnumHashTableKeyConstants.PurchaseType, EnumHashTableKeyConstants.HashPurchaseType, EnumHashTableKeyConstants._HighPriorityPurchaseTypeForAll)
        SetList(WithPlaceholder(New ManufacturerDAL().GetAll(), "Manufacturer Name", "Manufacturer ID"), _
            EnumHashTableKeyConstants.ProductManufacturer, EnumHashTableKeyConstants.Manufacturer, EnumHashTableKeyConstants.HashManufacturer, _
            EnumHashTableKeyConstants._HighPriorityManufacturedByForAll)
        SetList(WithPlaceholder(New UnitDAL().GetAll(), "Unit Name", "Unit ID"), _
            EnumHashTableKeyConstants.htUnit, EnumHashTableKeyConstants.UnitsDozen, EnumHashTableKeyConstants.HashUnit)

        Dim objCBO As New CBOCollectionDAL
        SetList(WithPlaceholder(objCBO.GetDesigns(), "Design Name", "Design ID"), _
            EnumHashTableKeyConstants.DesignList, EnumHashTableKeyConstants._LowPriorityAllDesign)
        SetList(WithPlaceholder(objCBO.GetProductPriceActions(), "Action Name", "Action ID"), _
            EnumHashTableKeyConstants.ProdPriceActionList, EnumHashTableKeyConstants.Actions, EnumHashTableKeyConstants.ActionID, _
            EnumHashTableKeyConstants.DTActions, EnumHashTableKeyConstants.HTK_DEF_PROD_ACTIONS, EnumHashTableKeyConstants.SlabActions)
        SetList(WithPlaceholder(objCBO.AddChargeToList(), "Charge To Name", "Charge To ID"), EnumHashTableKeyConstants.AddChargeToList, EnumHashTableKeyConstants.ChargeTo)
        SetList(WithPlaceholder(objCBO.AddDiscountTypeList(), "Discount Type Name", "Discount Type ID"), EnumHashTableKeyConstants.DiscountTypeList, EnumHashTableKeyConstants.DiscountType, _
            EnumHashTableKeyConstants.RetDiscTypeCBO)

        SetList(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.GetCustomerTypeList.ToString), DataTable), EnumHashTableKeyConstants.DTCustomerTypes)
        SetList(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.GetSystemConfigurationList.ToString), DataTable), EnumHashTableKeyConstants.PublisherInfo)
        SetList(WithPlaceholder(New SecurityUserDAL().GetUserShops(gObjUserInfo), "Shop Name", "Shop ID"), EnumHashTableKeyConstants.hshShops)
    End Sub

End Module
