Imports Utility
Imports Utility.Utility

''' <summary>
''' The point-of-sale settings and codes that the sale, non-payment till and alteration screens
''' check: the till settings they read through gobjShopSettings, the lists they read at sign-in, the
''' user group types and the licensed product type they compare with, and the retail price
''' methodology codes.
''' </summary>
Public Module ModPosSettings

    ''' <summary>The sale settings of this installation, read from the configuration when asked.</summary>
    Public gobjShopSettings As New ShopSettings

    ''' <summary>
    ''' The lists the point of sale screens read back from the program's hash table, under the names
    ''' they use: the shops of the signed-in user (ShopInfo, the POS cash flow and daily closing shop
    ''' lists), the shop employees (EmpNames, the sale screen's sales persons), the customers with
    ''' their type's discount (the sale and claims screens), the SKUs with their cost (the claims
    ''' screen), the credit cards (the sale screen's with the placeholder row first, as its index 0
    ''' means no card; the alteration screen's without), the language texts (BasicSettingForms), the
    ''' order statuses the alteration search offers, the customer discount of each customer type
    ''' on each line item and the cut-piece discount ranges (CutPieceDistAmt, CutPieceDiscount: the
    ''' discounts the Cut-Piece box gives). Loaded at sign-in after the lists they are taken from.
    ''' </summary>
    Public Sub AddPointOfSaleListsToHashTable()
        SetList(HashList(EnumHashTableKeyConstants.GetUserShopList), EnumHashTableKeyConstants.ShopInfo)
        SetList(HashList(EnumHashTableKeyConstants.GetShopEmployeeList), EnumHashTableKeyConstants.EmpNames)
        SetList(HashList(EnumHashTableKeyConstants.GetCustomerList), EnumHashTableKeyConstants.gDTCustomers, _
            EnumHashTableKeyConstants.CBOCustomer, EnumHashTableKeyConstants.DiscountProfileDetails)
        SetList(HashList(EnumHashTableKeyConstants.GetSKUList), EnumHashTableKeyConstants.CBOProductItem)
        SetList(HashList(EnumHashTableKeyConstants.CREDIT_CARD), EnumHashTableKeyConstants.AllCreditCard)
        SetList(New DAL.CreditCardDAL().GetAll(), EnumHashTableKeyConstants.CREDITCARDCLEANHASHTABLE)
        ' The sale screen reads its grid's Delete caption from the language texts under this name.
        SetList(HashList(EnumHashTableKeyConstants.GetLanguageBasedControlList), EnumHashTableKeyConstants.BasicSettingForms)

        ' The alteration search: any status, or the open, closed and time barred orders.
        Dim dtStatus As New DataTable
        dtStatus.Columns.Add("Status ID", GetType(Integer))
        dtStatus.Columns.Add("Status Name", GetType(String))
        dtStatus.Rows.Add(0, "All")
        dtStatus.Rows.Add(1, "Open")
        dtStatus.Rows.Add(2, "Closed")
        dtStatus.Rows.Add(3, "Time Barred")
        SetList(dtStatus, EnumHashTableKeyConstants.STATUSFORALTERATIONHASHTABLE)

        ' A customer type's discount applies to the lines of every line item.
        Dim dtDiscount As New DataTable
        dtDiscount.Columns.Add("Customer Type ID", GetType(Integer))
        dtDiscount.Columns.Add("Line Item ID", GetType(Integer))
        dtDiscount.Columns.Add("Discount Percentage", GetType(Double))
        Dim dtLineItems As DataTable = New DAL.LineItemDAL().GetAll()
        For Each drType As DataRow In New DAL.CustomerTypeDAL().GetAll().Rows
            For Each drLineItem As DataRow In dtLineItems.Rows
                dtDiscount.Rows.Add(drType("Customer Type ID"), drLineItem("Line Item ID"), Val("" & drType("Discount Percentage")))
            Next
        Next
        SetList(dtDiscount, EnumHashTableKeyConstants.CustomerDiscountValue)
        SetList(New DAL.CBOCollectionDAL().GetCutPieceDiscount(), EnumHashTableKeyConstants.CutPieceDistAmt, EnumHashTableKeyConstants.CutPieceDiscount)
    End Sub

    Private Function HashList(ByVal Key As EnumHashTableKeyConstants) As DataTable
        Return CType(gObjMyAppHashTable(Key.ToString), DataTable)
    End Function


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
