Imports Utility.Utility

''' <summary>
''' The lists the sales and stock report screens read back from the program's hash table, under the
''' names they use: the line items (with the placeholder row first, which the screens remove), the
''' sizes by line item, the shop employees (the sale person lists) and the shops with their
''' placeholder row (the shop combo of the day wise movement report, which takes index 0 as no shop
''' chosen). Loaded at sign-in after the stock transfer lists, whose tables they reuse.
''' </summary>
Public Module ModReportLists

    Public Sub AddReportListsToHashTable()
        SetList(ReportList(EnumHashTableKeyConstants.gProductsListHashKey), _
            EnumHashTableKeyConstants.LineItemsTable, EnumHashTableKeyConstants._tblDefLineItems)
        SetList(ReportList(EnumHashTableKeyConstants.GetSizeList), EnumHashTableKeyConstants.SizeTable)
        SetList(ReportList(EnumHashTableKeyConstants.GetShopEmployeeList), EnumHashTableKeyConstants.EMPLOYEE_INFO)
        SetList(ReportList(EnumHashTableKeyConstants.ShopNameTable_HashTable), EnumHashTableKeyConstants.DefShopList)
    End Sub

    Private Function ReportList(ByVal Key As EnumHashTableKeyConstants) As DataTable
        Return CType(gObjMyAppHashTable(Key.ToString), DataTable)
    End Function


End Module
