Imports DAL
Imports Model

' The login the start screen makes (frmLogin -> SecurityUserDAL.FindValidUser) and the licence
' check before it, against the database made from db/.
Public Class LoginTests

    ''' <summary>
    ''' The seeded login "admin" with password "admin" must resolve to a user whose group and shop
    ''' are both filled in; the test only checks that each ID is positive, not which group or shop
    ''' it is.
    ''' </summary>
    <Fact>
    Public Sub AdministratorLogsInWithGroupAndShop()
        Dim objUser As SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        Assert.Equal("admin", objUser.LoginID)
        Assert.True(objUser.GroupInfo.GroupID > 0)
        Assert.True(objUser.ShopInfo.ShopID > 0)
    End Sub

    <Fact>
    Public Sub WrongPasswordAndUnknownLoginAreRefused()
        ' FindValidUser refuses by throwing, and the message tells the two refusals apart: a known
        ' login with the wrong password, and a login that does not exist.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New SecurityUserDAL().FindValidUser("admin", "wrong"))
        Assert.Equal("Invalid Password.", ex.Message)
        ex = Assert.ThrowsAny(Of Exception)(Function() New SecurityUserDAL().FindValidUser("nobody", "admin"))
        Assert.Equal("Login ID not found.", ex.Message)
    End Sub

    <Fact>
    Public Sub UserAddedWithoutEndDateLogsInWithItsPosRights()
        ' The new user borrows the administrator's group, shop and language so it points at
        ' records that already exist in the seeded database.
        Dim objAdmin As SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        Dim objUser As New SecurityUser
        objUser.GroupInfo = objAdmin.GroupInfo
        objUser.ShopInfo = objAdmin.ShopInfo
        objUser.UserName = "Till clerk"
        objUser.LoginID = TestHelpers.Unique("clerk")
        objUser.LoginPassword = "clerk"
        objUser.UserEmail = ""
        objUser.UserComments = ""
        objUser.SystemLanguage = objAdmin.SystemLanguage
        objUser.AllowPOSDiscountEditing = True
        objUser.AllowPOSPriceEditing = True
        ' Add must fill objUser.UserID, because the user found by the login below is compared
        ' against it.
        Assert.True(New SecurityUserDAL().Add(objUser))

        Dim objFound As SecurityUser = New SecurityUserDAL().FindValidUser(objUser.LoginID, "clerk")
        Assert.Equal(objUser.UserID, objFound.UserID)
        Assert.True(objFound.AllowPOSDiscountEditing)
        Assert.True(objFound.AllowPOSPriceEditing)
    End Sub

    <Fact>
    Public Sub LicenceCheckFailsWithNoRegisteredKey()
        ' With no licence key registered in the test database, validation for this machine's name
        ' returns False rather than throwing.
        Assert.False(New RegisterProductDAL().ValidateZenbevelLicense(Environment.MachineName))
    End Sub

End Class
