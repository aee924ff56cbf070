Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the shop account screen tests share: the signed-in user as the login screen leaves it (working for the
' test's own shop), the screen's controls (Friend to the program) and the messages a screen shows,
' answered Yes and kept so a test can read them.
Friend NotInheritable Class ShopAccountForms

    ''' <summary>The texts of the message boxes shown since SignIn (noted and answered Yes by MessageBoxes).</summary>
    Friend Shared ReadOnly Property Messages As List(Of String)
        Get
            Return MessageBoxes.Seen
        End Get
    End Property

    ''' <summary>Signs in as the administrator for the shop, with the lists the sign-in loads.</summary>
    Friend Shared Sub SignIn(ByVal intShopID As Integer)
        ShopAccountData.LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Dim objUser As Model.SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        objUser.ShopInfo.ShopID = intShopID
        objUser.POSCode = "POS1"
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objUser
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Zenbevel.ModAccountHeadLists.AddAccountHeadListToHashTable()
        Utility.ModUtlVariables.gblnShowSaveConfirmationMessages = False
        MessageBoxes.Start()
    End Sub

    ''' <summary>Signs in at a new shop where a new item (of a new line item) sold 3 at 100 today; returns the shop.</summary>
    Friend Shared Function SignInAtShopWithASale(ByRef intLineItem As Integer, ByRef intItem As Integer) As Integer
        Dim intShopID As Integer = ShopAccountData.NewShop()
        intItem = ShopAccountData.NewItem(intLineItem)
        ShopAccountData.AddSale(intShopID, intItem, Date.Today.AddHours(10), 3, 100)
        SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Return intShopID
    End Function

End Class
