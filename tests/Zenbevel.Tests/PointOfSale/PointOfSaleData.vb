Imports DAL
Imports Model

' What the point of sale tests share: the configuration the DAL reads, the seeded shop, a
' till (POS) code of their own so runs don't meet, and reads of what a job wrote.
Friend NotInheritable Class PointOfSaleData

    Friend Shared Sub LoadConfiguration()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
    End Sub

    Friend Shared Function NewPOSCode() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 7)
    End Function

    Friend Shared Function ShopID() As Integer
        Return CInt(Row("SELECT MIN(shop_id) FROM tblDefShops WHERE shop_id > 0")(0))
    End Function

    Friend Shared Function Row(ByVal strSql As String) As DataRow
        Return New DALReports().ReturnDataRow(strSql, Nothing)
    End Function

    Friend Shared Function Rows(ByVal strSql As String) As DataTable
        Return New DALReports().GetDataTable(strSql)
    End Function

    ''' <summary>A non-payment bill loaded into the open sale screen, as F3 leaves it once the scan dialog returned the bill's number.</summary>
    Friend Shared Sub ScanBill(ByVal frm As Zenbevel.frmSaleAndReturn, ByVal intSaleID As Integer)
        Dim frmScan As New Zenbevel.frmCtrlScaneNonPaymentBill
        frmScan._BillRefID = CStr(intSaleID)
        GetType(Zenbevel.frmSaleAndReturn).GetField("frmScaneBill", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, frmScan)
        frm.GetAllRecords("SearchForNonPaymentTillBill")
    End Sub

    ''' <summary>Signed in at the shop on its till POS1, with the lists the sign-in loads.</summary>
    Friend Shared Sub SignInAtTill(ByVal intShopID As Integer)
        Zenbevel.ModUtlGlobalFunctions.AddMushroomCommonListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Dim objUser As SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        objUser.ShopInfo.ShopID = intShopID
        objUser.POSCode = "POS1"
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objUser
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesAfterLogin()
        Zenbevel.ModUtlGlobalFunctions.SetActiveLanguage(Utility.Utility.EnumLanguagConstants.ENGL_US)
        Zenbevel.ModUtlGlobalFunctions.AddComputerListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        MessageBoxes.Start()
    End Sub

    ''' <summary>
    ''' A system account head the DAL looks up by name, defined through AccountHeadDAL as the
    ''' account heads screen defines one when the database has none of that name.
    ''' </summary>
    Friend Shared Sub EnsureAccountHead(ByVal strName As String, ByVal strType As String)
        If Row("SELECT account_id FROM tblDefAccountHeads WHERE field_name = '" & strName & "'") IsNot Nothing Then Exit Sub
        Dim objHead As New AccountHead
        objHead.AccountName = strName
        objHead.AccountCode = strName
        objHead.AccountType = strType
        objHead.SortOrder = 1
        objHead.Comments = ""
        objHead.ActivityLog.ShopID = -1
        objHead.ActivityLog.UserID = 1
        objHead.ActivityLog.ScreenTitle = "Point of sale tests"
        objHead.ActivityLog.LogGroup = "Definition"
        Assert.True(New AccountHeadDAL().Add(objHead))
    End Sub

End Class
