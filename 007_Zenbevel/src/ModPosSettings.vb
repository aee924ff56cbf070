Imports Utility

''' <summary>
''' The point-of-sale settings and codes that the sale, non-payment till and alteration screens
''' check: the till settings they read through gobjShopSettings, the user group types and the
''' licensed product type they compare with, and the retail price methodology codes.
''' </summary>
Public Module ModPosSettings

    ''' <summary>The sale settings of this installation, read from the configuration when asked.</summary>
    Public gobjShopSettings As New ShopSettings

End Module

''' <summary>
''' Settings of the system configuration that the sale screen checks, as the text they are stored
''' as ("True" or "False"); a setting that is missing reads as an empty text.
''' </summary>
Public Class ShopSettings

    ''' <summary>RestrictBelowCostSales: "True" stops an invoice whose sold lines go below cost.</summary>
    Public ReadOnly Property RestrictBelowCostSales() As String
        Get
            Return "" & GetSystemConfigurationValue("RestrictBelowCostSales")
        End Get
    End Property

    ''' <summary>SalesPersonRequire: "True" asks for a sales person on every invoice.</summary>
    Public ReadOnly Property SalesPersonRequire() As String
        Get
            Return "" & GetSystemConfigurationValue("SalesPersonRequire")
        End Get
    End Property

End Class

''' <summary>Group types of tblSecurityGroup.group_type under the names the sale screen uses.</summary>
Public Enum EnumGroupTypes
    SystemConsultant = 1
    SystemUser = 2
    ShopUser = 3
End Enum

''' <summary>
''' Group types of tblSecurityGroup.group_type under the names the alteration screen uses: the
''' head office groups (1 all shops, 2 a group of shops) that only browse shop orders.
''' </summary>
Public Enum EnumUserGroupTypes
    StockManager = 1
    CollectionManager = 2
End Enum

''' <summary>The product edition of the Version setting: 1 personal, 2 professional, 3 enterprise.</summary>
Public Enum EnumProductType
    Personal = 1
    Professional = 2
    Enterprise = 3
End Enum

''' <summary>
''' RetailPriceMethodology setting: 1 the scanned price, 2 the rate in force at the sale's date
''' and time for the shop, 3 the price of the customer's type.
''' </summary>
Public Enum RetailPriceApplicableType
    Fixed_Price = 1
    Time_Based_Decision = 2
    Customer_Type_Based = 3
End Enum
