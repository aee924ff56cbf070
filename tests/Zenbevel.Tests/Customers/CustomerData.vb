Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports DAL
Imports Model

' What the customer and membership tests share: the settings the DAL reads, a shop of their
' own (so customer numbers and balances hold whatever other tests wrote), a customer type, customers
' saved as the customer screen saves them, and the signed-in shop user the screens read.
Friend NotInheritable Class CustomerData

    Friend Shared Sub LoadConfiguration()
        Utility.Utility.gstrSystemLanguage = "ENGL_US"
        Utility.Utility.gstrInputLanguage = "ENGL_US"
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
    End Sub

    ''' <summary>Gives a setting the value the DAL and the screens read, until LoadConfiguration reads the stored ones again.</summary>
    Friend Shared Sub SetSetting(ByVal strName As String, ByVal strValue As String)
        Dim dtConfig As DataTable = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString), DataTable)
        Dim drSetting() As DataRow = dtConfig.Select("[Configuration Name] = '" & strName & "'")
        If drSetting.Length = 0 Then
            dtConfig.Rows.Add(dtConfig.NewRow())
            drSetting = New DataRow() {dtConfig.Rows(dtConfig.Rows.Count - 1)}
            drSetting(0)("Configuration Name") = strName
        End If
        drSetting(0)("Configuration Value") = strValue
    End Sub

    Friend Shared Function Row(ByVal strSql As String) As DataRow
        Return New DALReports().ReturnDataRow(strSql, Nothing)
    End Function

    Friend Shared Function Scalar(ByVal strSql As String, ByVal ParamArray arrParams() As SqlParameter) As Object
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, arrParams)
    End Function

    ''' <summary>A sales shop of the test's own, with a membership code of its own (next membership number 1, as the seed's shops).</summary>
    Friend Shared Function NewShop() As Integer
        Dim strCode As String = CStr(CInt(Scalar("SELECT ISNULL(MAX(shop_id), 0) FROM tblDefShops")) + 100)
        Return CInt(Scalar("INSERT INTO tblDefShops (shop_code, shop_name, shop_group_id, sort_order, ownership, shop_type, city_id, opening_date, ShopMembershipCode, last_membership_no) " & _
                           "VALUES (@Code, @Name, 2, 99, 1, 1, 1, '2024-01-01', @Code, 1) SELECT SCOPE_IDENTITY()", _
                           New SqlParameter("@Code", strCode), New SqlParameter("@Name", Unique("Test shop "))))
    End Function

    Friend Shared Function NewType(ByVal dblDiscount As Double) As Integer
        Return CInt(Scalar("INSERT INTO tblDefMemberTypes (field_name, field_code, discount_percentage, percentage_code, comments, sort_order, default_type, EarningPointsPercentage) " & _
                           "VALUES (@Name, @Name, @Discount, '1', '', 1, 0, 0) SELECT SCOPE_IDENTITY()", _
                           New SqlParameter("@Name", Unique("Test type ")), New SqlParameter("@Discount", dblDiscount)))
    End Function

    ''' <summary>A customer saved through CustomerDAL.Add as the customer screen fills it (credit ones with their opening balance, dated the day before; the fee paid as intPaymentMode says; with blnRenewCard a renewed card, given no renewal date as the screen gives none).</summary>
    Friend Shared Function NewCustomer(ByVal intShopID As Integer, ByVal blnCredit As Boolean, Optional ByVal dblOpening As Double = 0, Optional ByVal intPaymentMode As Integer = 0, Optional ByVal blnRenewCard As Boolean = False) As Customer
        Dim objCustomer As New Customer
        With objCustomer
            .Shop.ShopID = intShopID
            .MemberNo = New CustomerDAL().GetNextNo(intShopID)
            .MemberTypeID = NewType(5)
            .StartDate = Date.Now
            .ExpiryDate = Date.Today.AddYears(1)
            .MemberName = Unique("Test customer ")
            .country = "Pakistan"
            .PhoneMobile = "03001234567"
            .status = "Applied"
            .MailingStatus = 1
            .GroupID = 1
            .CardDuplicateNO = 1
            .Gender = "Male"
            .MemberDOB = Date.Today.AddYears(-30)
            .MemberAnni = Date.Today.AddYears(-5)
            .AllowCredit = blnCredit
            .CreditLimit = 50000
            .OpeningBalance = dblOpening
            .OpeningDate = Date.Today.AddDays(-1).AddHours(23).AddMinutes(59)
            .PaymentMode = intPaymentMode
            .ReNewCard = blnRenewCard
            .ActivityLog.ShopID = intShopID
            .ActivityLog.UserID = 1
            .ActivityLog.ScreenTitle = "Customer tests"
            .ActivityLog.LogGroup = "Customer Club"
        End With
        Assert.True(New CustomerDAL().Add(objCustomer))
        Return objCustomer
    End Function

    ''' <summary>A receipt saved through CustomerReceiptDAL.Add as the customer receipt screen fills it.</summary>
    Friend Shared Function NewReceipt(ByVal objCustomer As Customer, ByVal dblAmount As Double, Optional ByVal strNo As String = "") As CustomerReceipt
        Dim objReceipt As CustomerReceipt = ReceiptModel(objCustomer, dblAmount, strNo)
        Assert.True(New CustomerReceiptDAL().IsValidateForSave(objReceipt, objCustomer.Shop.ShopID))
        Assert.True(New CustomerReceiptDAL().Add(objReceipt))
        Return objReceipt
    End Function

    ''' <summary>A payment to the customer saved through CustomerPaymentDAL.Add as the customer receipt screen fills it.</summary>
    Friend Shared Function NewPayment(ByVal objCustomer As Customer, ByVal dblAmount As Double) As CustomerPayment
        Dim objReceipt As CustomerReceipt = ReceiptModel(objCustomer, dblAmount)
        Dim objPayment As New CustomerPayment
        With objPayment
            .Customer = objReceipt.Customer
            .Shop = objReceipt.Shop
            .MemberShopID = objReceipt.MemberShopID
            .PaymentNO = Unique("P")
            .TransactionDate = objReceipt.TransactionDate
            .Amount = dblAmount
            .PaymentTypeID = objReceipt.PaymentTypeID
            .BankName = ""
            .ChequeNo = ""
            .Comments = ""
            .PostCode = "POS1"
            .ActivityLog = objReceipt.ActivityLog
        End With
        Assert.True(New CustomerPaymentDAL().IsValidateForSave(objPayment))
        Assert.True(New CustomerPaymentDAL().Add(objPayment))
        Return objPayment
    End Function

    Friend Shared Function ReceiptModel(ByVal objCustomer As Customer, ByVal dblAmount As Double, Optional ByVal strNo As String = "") As CustomerReceipt
        Dim objReceipt As New CustomerReceipt
        With objReceipt
            .Customer.MemberID = objCustomer.MemberID
            .MemberShopID = objCustomer.Shop.ShopID
            .Shop.ShopID = objCustomer.Shop.ShopID
            .ReceiptNO = If(strNo = "", Unique("R"), strNo)
            .TransactionDate = Date.Now
            .Amount = dblAmount
            .PaymentTypeID = Utility.Utility.PaymentType.Cash
            .BankName = ""
            .ChequeNo = ""
            .Comments = "Test receipt"
            .PostCode = "POS1"
            .ActivityLog.ShopID = objCustomer.Shop.ShopID
            .ActivityLog.UserID = 1
            .ActivityLog.ScreenTitle = "Customer tests"
            .ActivityLog.LogGroup = "Shop Activities"
        End With
        Return objReceipt
    End Function

    ''' <summary>Signs in as the administrator working for the shop, with the lists the screens read.</summary>
    Friend Shared Sub SignIn(ByVal intShopID As Integer)
        LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Dim objUser As SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        objUser.ShopInfo.ShopID = intShopID
        objUser.POSCode = "POS1"
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objUser
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddUserShopListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddCustomerListToHashTable()
        Zenbevel.ModCustomerLists.AddCustomerListsToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddCustomerTypeListToHashTable()
        Utility.ModUtlVariables.gblnShowSaveConfirmationMessages = False
        MessageBoxes.Start()
    End Sub

End Class
