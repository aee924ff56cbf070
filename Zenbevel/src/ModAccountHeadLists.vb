Imports DAL
Imports Utility.Utility

''' <summary>
''' The account heads list (AccountHeadDAL.GetAll: [Account ID], [Account Name], [Account Code],
''' [Account Type], ...) kept in the program's hash table under the names the screens and the data
''' layer read it back by: the goods receipt notes look up the 'Vendor Purchase' head, the shop
''' accounting transaction screen the chosen head, a new shop the system heads it is linked to.
''' Loaded at sign-in with the other lists and again after the account heads screen changes a head.
''' </summary>
Public Module ModAccountHeadLists

    Public Sub AddAccountHeadListToHashTable()
        Dim dtAccountHeads As DataTable = New AccountHeadDAL().GetAll()
        For Each Key As EnumHashTableKeyConstants In New EnumHashTableKeyConstants() { _
                EnumHashTableKeyConstants.AccountHead, EnumHashTableKeyConstants.AccountHeadsTable, _
                EnumHashTableKeyConstants.EnumAccountType, EnumHashTableKeyConstants.DtShopAccounts, _
                EnumHashTableKeyConstants.AccountSchemes}
            gObjMyAppHashTable(Key.ToString) = dtAccountHeads
        Next
    End Sub

End Module
