Imports DAL
Imports Utility.Utility

''' <summary>
''' The lists the purchasing screens read back from the program's hash table, under the names they
''' use: the line items with their product codes (AllMasters, the purchase order matrix), the
''' signed-in user's shops (User_Shop) and the supplier payment modes (cash, cheque, bank transfer;
''' the payments screen leaves out the cheque). Each starts with the placeholder row. Loaded at
''' sign-in after the stock transfer lists, whose tables they reuse.
''' </summary>
Public Module ModPurchaseLists

    Public Sub AddPurchaseListsToHashTable()
        SetList(PurchaseList(EnumHashTableKeyConstants.LineItemData), EnumHashTableKeyConstants.AllMasters)
        SetList(PurchaseList(EnumHashTableKeyConstants.Shops), EnumHashTableKeyConstants.User_Shop)
        SetList(WithPlaceholder(New CBOCollectionDAL().GetSupplierPaymentTypeList(), "Payment Type Name", "Payment Type ID"), EnumHashTableKeyConstants.PaymentModeComboData)
    End Sub

    Private Function PurchaseList(ByVal Key As EnumHashTableKeyConstants) As DataTable
        Return CType(gObjMyAppHashTable(Key.ToString), DataTable)
    End Function

End Module
