Imports DAL
Imports Model

' The login the start screen makes (frmLogin -> SecurityUserDAL.FindValidUser) and the licence
' check before it, against the database made from db/.
Public Class LoginTests

    <Fact>
    Public Sub AdministratorLogsInWithGroupAndShop()
        Dim objUser As SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        Assert.Equal("admin", objUser.LoginID)
        Assert.True(objUser.GroupInfo.GroupID > 0)
        Assert.True(objUser.ShopInfo.ShopID > 0)
    End Sub

    <Fact>
    Public Sub WrongPasswordAndUnknownLoginAreRefused()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New SecurityUserDAL().FindValidUser("admin", "wrong"))
        Assert.Equal("Invalid Password.", ex.Message)
        ex = Assert.ThrowsAny(Of Exception)(Function() New SecurityUserDAL().FindValidUser("nobody", "admin"))
        Assert.Equal("Login ID not found.", ex.Message)
    End Sub

    <Fact>
    Public Sub LicenceCheckFailsWithNoRegisteredKey()
        Assert.False(New RegisterProductDAL().ValidateZenbevelLicense(Environment.MachineName))
    End Sub

End Class
