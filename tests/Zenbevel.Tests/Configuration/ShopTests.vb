Imports DAL
Imports Model

' Shop definition (frmDefShop): the DAL calls its save, check and update make.
Public Class ShopTests

    <Fact>
    Public Sub ShopIsSavedWithItsSettingsAndListed()
        LoadConfiguration()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().IsValidateForSave(objShop))
        Assert.True(New ShopDAL().Add(objShop))
        Assert.True(objShop.ShopID > 0)

        Dim drRows() As DataRow = New ShopDAL().GetAll().Select("[Shop ID] = " & objShop.ShopID)
        Assert.Single(drRows)
        Assert.Equal(objShop.ShopName, drRows(0)("Shop Name").ToString())
        Assert.Equal(objShop.ShopCode, drRows(0)("Shop Code").ToString())
        ' The settings the screen ticks are stored with the shop (here: whole sales allowed).
        Assert.Equal("TRUE", drRows(0)(29).ToString().ToUpper())
    End Sub

    <Fact>
    Public Sub ShopNameCodeAndMembershipCodeAreUnique()
        LoadConfiguration()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().Add(objShop))

        Dim objSameName As Shop = NewShop()
        objSameName.ShopName = objShop.ShopName
        Assert.ThrowsAny(Of Exception)(Function() New ShopDAL().IsValidateForSave(objSameName))

        Dim objSameCode As Shop = NewShop()
        objSameCode.ShopCode = objShop.ShopCode
        Assert.ThrowsAny(Of Exception)(Function() New ShopDAL().IsValidateForSave(objSameCode))

        Dim objSameMemberCode As Shop = NewShop()
        objSameMemberCode.shopMembershipCode = objShop.shopMembershipCode
        Assert.ThrowsAny(Of Exception)(Function() New ShopDAL().IsValidateForSave(objSameMemberCode))

        ' The shop itself may keep its own name and codes when it is updated.
        Assert.True(New ShopDAL().IsValidateForSave(objShop))
    End Sub

    <Fact>
    Public Sub ShopChangesAreUpdated()
        LoadConfiguration()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().Add(objShop))
        objShop.ShopName = Unique("Renamed ")
        objShop.shopPhone1 = "042-111"
        Assert.True(New ShopDAL().Update(objShop))

        Dim drRow As DataRow = New ShopDAL().GetAll().Select("[Shop ID] = " & objShop.ShopID)(0)
        Assert.Equal(objShop.ShopName, drRow("Shop Name").ToString())
        Assert.Equal("042-111", drRow(11).ToString())
    End Sub

End Class
