Imports System.Windows.Forms

' A-05 payable and receivable: for a shop user (group type 3) the shop combo holds the user's own
' shop only, and it is selected; a group of type 2 gets every shop.
Public Class ReceivablePayableShopUserTests

    <Fact>
    Public Sub ShopUserGetsTheOwnShopOnly()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ShopAccountForms.SignIn(intShopID)
        ' The group type is set on the signed-in user after SignIn and the hash table is refilled,
        ' so the form loads as for a shop user.
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.GroupInfo.GroupType = 3
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ShopAccountForms.Messages.Clear()
        Try
            Using frm As New Zenbevel.rptReceivableandPayable
                frm.Show()
                ' No message may be raised while the form loads.
                Assert.Equal(New String() {}, ShopAccountForms.Messages.ToArray())
                Dim ddl As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "ddlShop")
                ' One item only, and it is the signed-in shop, selected without any user action.
                Assert.Equal(1, ddl.Items.Count)
                Assert.Equal(intShopID, CInt(ddl.SelectedValue))
            End Using
        Finally
            ' Group type 1 is restored and the hash table refilled in Finally, so later tests
            ' start from it even when an assertion fails.
            Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.GroupInfo.GroupType = 1
            Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        End Try
    End Sub

    <Fact>
    Public Sub GroupOfTypeTwoGetsEveryShop()
        Dim intShopID As Integer = ShopAccountData.NewShop()
        ShopAccountForms.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.GroupInfo.GroupType = 2
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ShopAccountForms.Messages.Clear()
        Try
            Using frm As New Zenbevel.rptReceivableandPayable
                frm.Show()
                Assert.Equal(New String() {}, ShopAccountForms.Messages.ToArray())
                Dim ddl As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "ddlShop")
                ' Type 2 gets as many items as the ShopList table in the hash table has rows.
                Assert.Equal(CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ShopList.ToString), DataTable).Rows.Count, ddl.Items.Count)
            End Using
        Finally
            Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.GroupInfo.GroupType = 1
            Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        End Try
    End Sub

End Class
