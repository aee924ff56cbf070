Imports DAL
Imports Model

' What the configuration tests share: the configuration list the DAL reads (the login loads it into the
' application's hash table), unique names so runs don't collide, and the activity log the
' configuration screens fill.
Friend Module ConfigurationData

    Friend Sub LoadConfiguration()
        ' The signed-in user's language (set at login), whose column the lists read their texts from.
        Utility.Utility.gstrSystemLanguage = "ENGL_US"
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
    End Sub

    ''' <summary>The account heads a new shop is linked to (loaded at sign-in with the other lists).</summary>
    Friend Sub LoadAccountHeads()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.AccountSchemes.ToString) = New AccountHeadDAL().GetAll()
    End Sub

    Friend Sub Logged(ByVal objLog As ActivityLog, ByVal strScreen As String)
        objLog.ShopID = -1
        objLog.ScreenTitle = strScreen
        objLog.LogGroup = "Configuration"
        objLog.UserID = 1
    End Sub

    ''' <summary>A shop as frmDefShop's FillModel builds it for a save (new shop, franchised).</summary>
    Friend Function NewShop() As Shop
        LoadConfiguration()
        LoadAccountHeads()
        Dim objShop As New Shop
        With objShop
            .ShopName = Unique("Shop ")
            .ShopCode = Unique("S")
            .shopMembershipCode = Unique("M")
            .shopAddress = ""
            .City.CityID = 1
            .shopPriority.ShopPriorityID = 1
            .shopGroup.ShopGroupID = 2
            .shopType.ShopTypeID = 2
            .shopOpeningDate = Date.Today
            .shopClosingDate = Date.MinValue
            .shopEmail = ""
            .shopPhone1 = ""
            .shopPhone2 = ""
            .SortOrder = 9
            .Comments = ""
            .shopSTNNo = ""
            .shopNTNNo = ""
            .STPercentage = "0"
            .IncomeTaxPercentage = "0"
            .shopOwnerShip = 1
            .ShopConfigItem = New ShopConfiguration
            .ShopConfigItem.ShopConfigurationName = "IsWholeSales"
            .ShopConfigItem.ShopConfigurationValue = "True"
            .ShopConfigurationItems.Add(.ShopConfigItem)
        End With
        Logged(objShop.ActivityLog, "Shop Definition")
        Return objShop
    End Function

End Module
