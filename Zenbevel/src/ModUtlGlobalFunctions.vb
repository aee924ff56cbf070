#Region "Imports Statements"
Imports System.Collections.Specialized
Imports DAL
Imports Model
Imports Utility
Imports Utility.Utility
#End Region

''' <summary>
''' The screens' common functions that need the DAL or the main window: the lists loaded into the
''' program's hash table, the settings read at sign-in, the product code mask and attributes, the
''' input checks and the shop choice on the main window. The screens call them unqualified, as
''' ModUtlGlobalFunctions.X and as Zenbevel.X; the same names reach the Utility part's common
''' functions (messages, wait indicator, rights, captions), which this module hands on.
''' </summary>
Public Module ModUtlGlobalFunctions

#Region "Variables"

    ''' <summary>The signed-in user (set by the login screen); kept in Utility's ModUtlVariables.</summary>
    Public Property gObjUserInfo() As Global.Model.SecurityUser
        Get
            Return CType(Global.Utility.ModUtlVariables.gObjUserInfo, Global.Model.SecurityUser)
        End Get
        Set(ByVal value As Global.Model.SecurityUser)
            Global.Utility.ModUtlVariables.gObjUserInfo = value
        End Set
    End Property

    ' Names of the editions (setting Version 1, 2, other).
    Public gStrMsgPersonalEdition As String = "Personal Edition"
    Public gStrMsgProfessionalEdition As String = "Professional Edition"
    Public gStrMsgEnterPriseEdition As String = "Enterprise Edition"

    ' The tool tip the screens show the full text of a narrow box with.
    Public gObjToolTip As New ToolTip

    ' This computer's invoice page settings (SQLReportUtils.SetInvoiceVariables loads them): the
    ' printer, the invoice layout's name, the page size and margins in inches.
    Public InvoicePrinter As String = String.Empty
    Public InvoiceName As String = String.Empty
    Public PageWidth As Double
    Public PageHieght As Double
    Public TopMargin As Double
    Public BottomMargin As Double
    Public LeftMargin As Double
    Public RightMargin As Double

#End Region

#Region "Utility Part's Common Functions"

    Public Function GetMessageString(ByVal strKey As String) As String
        Return Global.Utility.ModUtlGlobalFunctions.GetMessageString(strKey)
    End Function

    Public Sub ShowErrorMessage(ByVal strMessage As String)
        Global.Utility.ModUtlGlobalFunctions.ShowErrorMessage(strMessage)
    End Sub

    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Gives the form the operation bar's "Zenbevel2" picture as its icon, and frees the icon handle
    ''' that GetHicon makes. Mono has no user32 DestroyIcon; there the handle stays as before.
    ''' </summary>
    Public Sub SetZenbevelIcon(ByVal frm As Form)
        Dim hIcon As IntPtr = CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), Bitmap).GetHicon
        frm.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        Try
            DestroyIcon(hIcon)
        Catch ex As EntryPointNotFoundException
        End Try
    End Sub

    Public Sub ShowValidationMessage(ByVal strMessage As String)
        Global.Utility.ModUtlGlobalFunctions.ShowValidationMessage(strMessage)
    End Sub

    Public Function ShowInformationMessage(ByVal strMessage As String) As DialogResult
        Return Global.Utility.ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
    End Function

    Public Function ShowConfirmationMessage(ByVal strMessage As String, Optional ByVal DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        Return Global.Utility.ModUtlGlobalFunctions.ShowConfirmationMessage(strMessage, DefaultButton)
    End Function

    Public Function GetFormSecurityControls(ByVal strFormName As String) As NameValueCollection
        Return Global.Utility.ModUtlGlobalFunctions.GetFormSecurityControls(strFormName)
    End Function

    Public Sub ShowProgressBar(Optional ByVal strText As String = "", Optional ByVal objForm As Control = Nothing)
        Global.Utility.ModUtlGlobalFunctions.ShowProgressBar(strText, objForm)
    End Sub

    Public Sub EndProgressBar(ByVal objForm As Form)
        Global.Utility.ModUtlGlobalFunctions.EndProgressBar(objForm)
    End Sub

    Public Sub ApplyStyleSheet(ByVal objForm As Form, ByVal strFormName As String, Optional ByVal strType As String = "Form")
        Global.Utility.ModUtlGlobalFunctions.ApplyStyleSheet(objForm, strFormName, strType)
    End Sub

    Public Sub ApplyGridCaptions(ByVal strFormName As String, ByVal strGridName As String, ByVal objGrid As Janus.Windows.GridEX.GridEX, Optional ByVal strCondition As String = "")
        Global.Utility.ModUtlGlobalFunctions.ApplyGridCaptions(strFormName, strGridName, objGrid, strCondition)
    End Sub

#End Region

#Region "Lists In The Application Hash Table"

    ''' <summary>
    ''' Keeps dtList in the application hash table under each of the keys (the list's own key and
    ''' the other names under which screens read the same list back).
    ''' </summary>
    Friend Sub SetList(ByVal dtList As DataTable, ByVal ParamArray Keys() As EnumHashTableKeyConstants)
        For Each Key As EnumHashTableKeyConstants In Keys
            gObjMyAppHashTable(Key.ToString) = dtList
        Next
    End Sub

    ''' <summary>A copy of dtList with a first row strFirst (ID 0) before the others; strFirst is the
    ''' combo placeholder unless given.</summary>
    Friend Function WithPlaceholder(ByVal dtList As DataTable, ByVal strText As String, ByVal strID As String, Optional ByVal strFirst As String = Nothing) As DataTable
        Dim dtCopy As DataTable = dtList.Copy
        Dim drFirst As DataRow = dtCopy.NewRow
        For Each dc As DataColumn In dtCopy.Columns
            If dc.DataType Is GetType(String) Then drFirst(dc) = ""
        Next
        drFirst(strText) = If(strFirst, gstrComboZeroIndexString)
        drFirst(strID) = 0
        If dtCopy.Columns.Contains("Sort Order") Then drFirst("Sort Order") = 0
        dtCopy.Rows.InsertAt(drFirst, 0)
        Return dtCopy
    End Function

    ''' <summary>The signed-in user's shop (0 before sign-in).</summary>
    Private Function UserShopID() As Integer
        If gObjUserInfo Is Nothing OrElse gObjUserInfo.ShopInfo Is Nothing Then Return 0
        Return gObjUserInfo.ShopInfo.ShopID
    End Function

    ''' <summary>The signed-in user's group type as the DAL's lists take it ("1", the administrators', before sign-in).</summary>
    Private Function UserGroupType() As String
        If gObjUserInfo Is Nothing OrElse gObjUserInfo.GroupInfo Is Nothing Then Return "1"
        Return gObjUserInfo.GroupInfo.GroupType.ToString
    End Function

    Public Sub AddSystemConfigurationListToHashTable()
        SetList(New SystemConfigurationDAL().GetAll(), EnumHashTableKeyConstants.GetSystemConfigurationList)
    End Sub

    Public Sub AddMushroomCommonListToHashTable()
        SetList(New CBOCollectionDAL().GetMushroomCommonList(), EnumHashTableKeyConstants.GetMushroomCommonList, EnumHashTableKeyConstants.DBHashTable)
    End Sub

    Public Sub AddComputerListToHashTable()
        SetList(New CBOCollectionDAL().GetComputerList(), EnumHashTableKeyConstants.GetComputerList)
    End Sub

    Public Sub AddGLLocationListToHashTable()
        SetList(New CBOCollectionDAL().GetGLLocationList(), EnumHashTableKeyConstants.GetGLLocationList)
    End Sub

    ''' <summary>The signed-in user's rights on the screens and their controls.</summary>
    Public Sub AddUserFormListToHashTable()
        SetList(New SecurityUserDAL().GetUserFormRights(gObjUserInfo.UserID), EnumHashTableKeyConstants.GetUserFormList, EnumHashTableKeyConstants.SecurityControlRights)
    End Sub

    ''' <summary>The shops the signed-in user may work for.</summary>
    Public Sub AddUserShopListToHashTable()
        SetList(New SecurityUserDAL().GetUserShops(gObjUserInfo), EnumHashTableKeyConstants.GetUserShopList, EnumHashTableKeyConstants.SecurityUserShops)
    End Sub

    Public Sub AddShopListToHashTable()
        SetList(New ShopDAL().GetAll(), EnumHashTableKeyConstants.GetShopList)
    End Sub

    Public Sub AddShopEmployeeListToHashTable()
        SetList(New ShopEmployeeDAL().GetAll(), EnumHashTableKeyConstants.GetShopEmployeeList, EnumHashTableKeyConstants.ShopEmployee)
    End Sub

    Public Sub AddEmployeeTypeListToHashTable()
        SetList(New EmployeeTypeDAL().GetAll(), EnumHashTableKeyConstants.GetEmployeeTypeList)
    End Sub

    Public Sub AddLineItemListToHashTable()
        Dim dtLineItems As DataTable = New LineItemDAL().GetAll("", UserShopID(), UserGroupType())
        SetList(dtLineItems, EnumHashTableKeyConstants.GetLineItemList, EnumHashTableKeyConstants.LineItemList, EnumHashTableKeyConstants.tblProductTemplate, EnumHashTableKeyConstants.ProductLookUpTable, EnumHashTableKeyConstants.htLineItems, EnumHashTableKeyConstants.DataTableMasterLineItems, EnumHashTableKeyConstants.gEnumLineItems, EnumHashTableKeyConstants.Filter_LineItems, EnumHashTableKeyConstants.LineItem_DataSource, EnumHashTableKeyConstants.HashLineItem)
        SetList(WithPlaceholder(dtLineItems, "Line Item Name", "Line Item ID"), EnumHashTableKeyConstants.LineItems, EnumHashTableKeyConstants.ProjectProductLineItems, EnumHashTableKeyConstants.gDtLineItem, EnumHashTableKeyConstants.hshLineItems)
    End Sub

    Public Sub AddCategoryListToHashTable()
        Dim dtCategories As DataTable = New CategoryDAL().GetAll()
        SetList(dtCategories, EnumHashTableKeyConstants.GetCategoryList)
        SetList(WithPlaceholder(dtCategories, "Category Name", "Category ID"), EnumHashTableKeyConstants.Category, EnumHashTableKeyConstants.Category_HashTable, EnumHashTableKeyConstants.HashLineItemWise, EnumHashTableKeyConstants.MappedLineItemAndCategoryList, EnumHashTableKeyConstants._HighPriorityCategoryForAllWithCheck)
    End Sub

    Public Sub AddSubCategoryListToHashTable()
        Dim dtSubCategories As DataTable = New SubCategoryDAL().GetAll()
        SetList(dtSubCategories, EnumHashTableKeyConstants.GetSubCategoryList)
        SetList(WithPlaceholder(dtSubCategories, "SubCategory Name", "SubCategory ID"), EnumHashTableKeyConstants.SubCategory, EnumHashTableKeyConstants.SubCategoryList, EnumHashTableKeyConstants.SubCategory_HashTable, EnumHashTableKeyConstants.HashSubCategory, EnumHashTableKeyConstants._HighPrioritySubCategoryForAllWithCheck)
    End Sub

    Public Sub AddProductGroupListToHashTable()
        Dim dtGroups As DataTable = New ProductGroupDAL().GetAll()
        SetList(dtGroups, EnumHashTableKeyConstants.GetProductGroupList)
        SetList(WithPlaceholder(dtGroups, "Product Group Name", "Product Group ID"), EnumHashTableKeyConstants.ProductGroup, EnumHashTableKeyConstants.ProductGroup_HashTable, EnumHashTableKeyConstants.HashProductGroupWiseLineitem, EnumHashTableKeyConstants.MappedLineItemAndProductGroupList, EnumHashTableKeyConstants._HighPriorityProductGroupsForAllWithoutZero)
    End Sub

    Public Sub AddProductVariable1ListToHashTable()
        Dim dtVariables As DataTable = New ProductVariable1DAL().GetAll()
        SetList(dtVariables, EnumHashTableKeyConstants.GetProductVariable1List)
        SetList(WithPlaceholder(dtVariables, GetSystemConfigurationValue("Age Group") & " Name", "ProductVariable1 ID"), EnumHashTableKeyConstants.AgeGroup, EnumHashTableKeyConstants.ProductVariable1_HashTable, EnumHashTableKeyConstants.HashProductVariable1WiseLineitem, EnumHashTableKeyConstants.MappedLineItemAndAgeGroupList, EnumHashTableKeyConstants._HighPriorityAgeGroupsForAll)
    End Sub

    Public Sub AddProductVariable2ListToHashTable()
        Dim dtVariables As DataTable = New ProductVariable2DAL().GetAll()
        SetList(dtVariables, EnumHashTableKeyConstants.GetProductVariable2List)
        SetList(WithPlaceholder(dtVariables, GetSystemConfigurationValue("Packaging Type") & " Name", "ProductVariable2 ID"), EnumHashTableKeyConstants.PackagingType, EnumHashTableKeyConstants.ProductVariable2_HashTable, EnumHashTableKeyConstants.HashProductVariable2WiseLineitem, EnumHashTableKeyConstants.MappedLineItemAndPackagingCodeList, EnumHashTableKeyConstants._HighPriorityPackagingCodesForAll)
    End Sub

    Public Sub AddProductVariable3ListToHashTable()
        Dim dtVariables As DataTable = New ProductVariable3DAL().GetAll()
        SetList(dtVariables, EnumHashTableKeyConstants.GetProductVariable3List)
        SetList(WithPlaceholder(dtVariables, GetSystemConfigurationValue("Life Type") & " Name", "ProductVariable3 ID"), EnumHashTableKeyConstants.LifeType, EnumHashTableKeyConstants.ProductVariable3_HashTable, EnumHashTableKeyConstants.HashProductVariable3, EnumHashTableKeyConstants.ProductLifeTypeList, EnumHashTableKeyConstants._HighPriorityProductLifeTypeForAll)
    End Sub

    Public Sub AddProductVariable4ListToHashTable()
        Dim dtVariables As DataTable = New ProductVariable4DAL().GetAll()
        SetList(dtVariables, EnumHashTableKeyConstants.GetProductVariable4List)
        SetList(WithPlaceholder(dtVariables, GetSystemConfigurationValue("Product Gender") & " Name", "ProductVariable4 ID"), EnumHashTableKeyConstants.ProductGender, EnumHashTableKeyConstants.ProductVariable4_HashTable, EnumHashTableKeyConstants.HashProductVariable4, EnumHashTableKeyConstants.ProductGenderList, EnumHashTableKeyConstants._HighPriorityProductGenderForAll)
    End Sub

    Public Sub AddProductVariable5ListToHashTable()
        Dim dtVariables As DataTable = New ProductVariable5DAL().GetAll()
        SetList(dtVariables, EnumHashTableKeyConstants.GetProductVariable5List)
        SetList(WithPlaceholder(dtVariables, GetSystemConfigurationValue("Value Addition") & " Name", "ProductVariable5 ID"), EnumHashTableKeyConstants.ValueAddition, EnumHashTableKeyConstants.ProductVariable5_HashTable, EnumHashTableKeyConstants.HashProductVariable5, EnumHashTableKeyConstants.ProductValueAdditionByList, EnumHashTableKeyConstants._HighPriorityValueAddedByForAll)
    End Sub

    Public Sub AddSizeListToHashTable()
        Dim dtSizes As DataTable = New SizeDAL().GetAll()
        SetList(dtSizes, EnumHashTableKeyConstants.GetSizeList, EnumHashTableKeyConstants.htSizes, EnumHashTableKeyConstants.DataTableMasterSize, EnumHashTableKeyConstants.ProductSizes)
        SetList(WithPlaceholder(dtSizes, "Size Name", "Size ID"), EnumHashTableKeyConstants.Sizes, EnumHashTableKeyConstants.Size)
    End Sub

    Public Sub AddCombinitionListToHashTable()
        Dim dtCombinations As DataTable = New CombinationDAL().GetAll()
        SetList(dtCombinations, EnumHashTableKeyConstants.GetCombinationList, EnumHashTableKeyConstants.htCombinitions, EnumHashTableKeyConstants.DataTableMasterCombination, EnumHashTableKeyConstants.ProductCombinations)
        SetList(WithPlaceholder(dtCombinations, "Combinition Name", "Combinition ID"), EnumHashTableKeyConstants.Combinations, EnumHashTableKeyConstants.Combinition)
    End Sub

    Public Sub AddCalendarSeasonListToHashTable()
        Dim dtSeasons As DataTable = New CalSeasonDAL().GetAll()
        SetList(dtSeasons, EnumHashTableKeyConstants.GetCalendarSeasonList)
        SetList(WithPlaceholder(dtSeasons, "Calendar Season Name", "Calendar Season ID"), EnumHashTableKeyConstants.CalendarSeason, EnumHashTableKeyConstants.CalenderSeason_HashTable, EnumHashTableKeyConstants.HashCalendarSeason, EnumHashTableKeyConstants.CalendarSeasonList, EnumHashTableKeyConstants._HighPriorityCalendarSeasonForAll)
    End Sub

    ''' <summary>The suppliers; the purchasing screens' supplier combos take them with the placeholder row (ID 0) first.</summary>
    Public Sub AddSupplierListToHashTable()
        Dim dtSuppliers As DataTable = New SupplierDAL().GetAll()
        SetList(dtSuppliers, EnumHashTableKeyConstants.GetSupplierList)
        SetList(WithPlaceholder(dtSuppliers, "Supplier Name", "Supplier ID"), EnumHashTableKeyConstants.Supplier, EnumHashTableKeyConstants.CostCenter_HashTable, EnumHashTableKeyConstants.HashSupplier, EnumHashTableKeyConstants._HighPrioritySupplierForAll, _
            EnumHashTableKeyConstants.SupplierList, EnumHashTableKeyConstants.SupplierComboData, EnumHashTableKeyConstants.Suppliers, EnumHashTableKeyConstants.AllSuppliers, EnumHashTableKeyConstants.lstSupplier, EnumHashTableKeyConstants.SuppliersKey)
    End Sub

    Public Sub AddGLAccountListToHashTable()
        SetList(New GLAccountDAL().GetAll(), EnumHashTableKeyConstants.GetGLAccountList)
    End Sub

    Public Sub AddCustomerTypeListToHashTable()
        Dim dtTypes As DataTable = New CustomerTypeDAL().GetAll()
        SetList(dtTypes, EnumHashTableKeyConstants.GetCustomerTypeList)
        AddCustomerTypeListsToHashTable(dtTypes)
    End Sub

    ''' <summary>
    ''' The customer list (one row a member, with its card code): the customer help reads it as
    ''' MasterCustomers, the customer code box looks typed codes up in it (CustomerTablebyShopID) and
    ''' finds a member just added in it (CustomerTable).
    ''' </summary>
    Public Sub AddCustomerListToHashTable()
        SetList(New CustomerDAL().GetCustomerHelpList(), EnumHashTableKeyConstants.GetCustomerList, EnumHashTableKeyConstants.CustomerTable, EnumHashTableKeyConstants.CustomerTablebyShopID, EnumHashTableKeyConstants.MasterCustomers)
    End Sub

    Public Sub AddCustomerListToHashTableForH02()
        SetList(New CustomerDAL().GetCustomerHelpListForH02(), EnumHashTableKeyConstants.GetCustomerListForH02)
    End Sub

    ''' <summary>The customer list with the card security codes, where the customer code box looks codes up when IsMembershipSecurity is on.</summary>
    Public Sub AddCustomerListWithSecurityCodeToHashTable()
        SetList(New CustomerDAL().GetCustomerHelpListWithSecurityCode(), EnumHashTableKeyConstants.GetCustomerListWithSecurityCode, EnumHashTableKeyConstants.CustomerTable_Senatary)
    End Sub

    Public Sub AddTemplateListToHashTable()
        SetList(New TemplateDAL().GetAll(), EnumHashTableKeyConstants.GetTemplate)
    End Sub

    Public Sub AddTouchScreenListToHashTable()
        SetList(New TouchScreenDAL().GetAll(), EnumHashTableKeyConstants.GetTouchScreenList)
    End Sub

    ''' <summary>The customised toolbar buttons of the signed-in user's group.</summary>
    Public Sub AddCustomToolBarListToHashTable()
        SetList(New ToolBarCustomizationDAL().GetAllRecords(gObjUserInfo.GroupInfo.GroupID), EnumHashTableKeyConstants.GetToolBarCustomizationList)
    End Sub

    ''' <summary>The product list of the product help (one row a product); the GRN matrix (ProductType, and GRNDAL's CannedSummary) and the purchase return matrix (PendingInvoiceLineItems, and PurchaseReturnDAL's tblLookups) take a product's line item (column 0) and cost type (column 20) from it.</summary>
    Public Sub AddProductListToHashTable()
        SetList(New ProductDAL().GetProductHelpList(EnumProductHelpFor.ProductsDropDown, Nothing, UserShopID(), UserGroupType()), EnumHashTableKeyConstants.GetProductList, EnumHashTableKeyConstants.tblAllProducts, EnumHashTableKeyConstants.DataTabelMasterProduct, EnumHashTableKeyConstants.Product, EnumHashTableKeyConstants.ProductCode_DataSource, EnumHashTableKeyConstants.ProductNames, EnumHashTableKeyConstants.ProductList, EnumHashTableKeyConstants.ProductType, EnumHashTableKeyConstants.CannedSummary, EnumHashTableKeyConstants.PendingInvoiceLineItems, EnumHashTableKeyConstants.tblLookups)
    End Sub

    ''' <summary>The SKU list of the product help (one row a SKU, with today's retail price); the goods receipt compares its prices with it when a note is saved (ProductItem) or edited (LocalCentralShopLevelInventory_DtID); the GRN matrix (ItemsTable) and the purchase return matrix (ProctSizeSetReturn) find the SKU of a size cell in it by product, size code and colour; the purchase order takes a product's cost type (column 20) from it when a rate is typed (ProductPrice).</summary>
    Public Sub AddSKUListToHashTable()
        SetList(New ProductDAL().GetProductHelpList(EnumProductHelpFor.ProductsDropDownWithRetailPrice, Nothing, UserShopID(), UserGroupType()), EnumHashTableKeyConstants.GetSKUList, EnumHashTableKeyConstants.tblAllSKU, EnumHashTableKeyConstants.HashPriceSetup, EnumHashTableKeyConstants.mDtAllProducts, EnumHashTableKeyConstants.ProductItem, EnumHashTableKeyConstants.LocalCentralShopLevelInventory_DtID, EnumHashTableKeyConstants.ItemsTable, EnumHashTableKeyConstants.ProctSizeSetReturn, EnumHashTableKeyConstants.ProductPrice)
    End Sub

    ''' <summary>The attributes of every SKU and of every product that the reports group by.</summary>
    Public Sub AddProductAttributeListToHashTable()
        SetList(New ProductDAL().GetProductAttributeCollection(False), EnumHashTableKeyConstants.GetProductAttributeList, EnumHashTableKeyConstants.AttributeCollection)
        SetList(New ProductDAL().GetProductAttributeCollection(True), EnumHashTableKeyConstants.GetProductBasedAttributeList)
    End Sub

    ''' <summary>
    ''' Loads the lists the screens read after sign-in. The attribute collection is skipped when
    ''' the setting ByPassAttributeCollection is True (the attribute selection then asks to change it).
    ''' </summary>
    Public Sub FillApplicationHashTable()
        AddShopListToHashTable()
        AddShopEmployeeListToHashTable()
        AddEmployeeTypeListToHashTable()
        AddLineItemListToHashTable()
        AddCategoryListToHashTable()
        AddSubCategoryListToHashTable()
        AddProductGroupListToHashTable()
        AddProductVariable1ListToHashTable()
        AddProductVariable2ListToHashTable()
        AddProductVariable3ListToHashTable()
        AddProductVariable4ListToHashTable()
        AddProductVariable5ListToHashTable()
        AddSizeListToHashTable()
        AddCombinitionListToHashTable()
        AddCalendarSeasonListToHashTable()
        AddSupplierListToHashTable()
        AddCustomerTypeListToHashTable()
        AddCustomerListToHashTable()
        If GetSystemConfigurationValue("IsMembershipSecurity") = "True" Then AddCustomerListWithSecurityCodeToHashTable()
        AddTemplateListToHashTable()
        AddGLLocationListToHashTable()
        AddCustomToolBarListToHashTable()
        AddProductListToHashTable()
        AddSKUListToHashTable()
        AddStockTransferListsToHashTable()
        AddReportListsToHashTable()
        AddPurchaseListsToHashTable()
        AddCustomerListsToHashTable()
        AddAccountHeadListToHashTable()
        AddPointOfSaleListsToHashTable()
        AddProductListsToHashTable()
        If GetSystemConfigurationValue("ByPassAttributeCollection").ToUpper <> "TRUE" Then
            AddProductAttributeListToHashTable()
        End If
    End Sub

#End Region

#Region "Settings"

    ''' <summary>A True/False setting; blnDefault when the setting is missing or empty.</summary>
    Private Function ConfigurationFlag(ByVal strName As String, ByVal blnDefault As Boolean) As Boolean
        Dim strValue As String = GetSystemConfigurationValue(strName)
        If strValue.Trim = "" Then Return blnDefault
        Return strValue.Trim.ToUpper = "TRUE" OrElse strValue.Trim = "1"
    End Function

    ''' <summary>
    ''' The settings the program needs before a user signs in (the configuration list is loaded):
    ''' the language of the lists and texts (setting SystemLanguage, English when empty), the date
    ''' format shown, and whether saves ask first and updates are confirmed.
    ''' </summary>
    Public Sub SetVariablesBeforeLogin()
        Dim strLanguage As String = GetSystemConfigurationValue("SystemLanguage").Trim
        If strLanguage = "" Then strLanguage = EnumLanguagConstants.ENGL_US.ToString
        gstrInputLanguage = strLanguage
        gstrSystemLanguage = strLanguage
        If GetSystemConfigurationValue("DisplayDateFormat").Trim <> "" Then
            gstrDisplayDateFormat = GetSystemConfigurationValue("DisplayDateFormat").Trim
        End If
        gblnShowSaveConfirmationMessages = ConfigurationFlag("ShowSaveConfirmMessage", gblnShowSaveConfirmationMessages)
        gblnShowAfterUpdateMessages = ConfigurationFlag("ShowUpdateMessege", gblnShowAfterUpdateMessages)
        RefreshStockOnF5 = ConfigurationFlag("EnableStockRefreshOnSales", RefreshStockOnF5)
    End Sub

    ''' <summary>
    ''' The settings of the signed-in user: the rights on screens and controls, the shops the user
    ''' may work for, the shop list and the first warehouse.
    ''' </summary>
    Public Sub SetVariablesAfterLogin()
        AddUserFormListToHashTable()
        AddUserShopListToHashTable()
        AddShopListToHashTable()
        Dim dvWarehouses As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.GetShopList.ToString), DataTable), "[Group] = 'Warehouse'", "[Shop ID]")
        If dvWarehouses.Count > 0 Then gintFirstWareHouseShopID = CInt(dvWarehouses(0)("Shop ID"))
    End Sub

    ''' <summary>
    ''' Makes enmLanguage the language of the texts (reloads them) and, where Windows has it, of the
    ''' keyboard.
    ''' </summary>
    Public Sub SetActiveLanguage(ByVal enmLanguage As EnumLanguagConstants)
        Global.Utility.ModUtlGlobalFunctions.AddLanguageBasedControlList()
        Dim strCulture As String
        Select Case enmLanguage
            Case EnumLanguagConstants.URDU_PK : strCulture = "ur-PK"
            Case EnumLanguagConstants.ARABIC_UAE : strCulture = "ar-AE"
            Case Else : strCulture = "en-US"
        End Select
        Try
            Dim objInput As InputLanguage = InputLanguage.FromCulture(New Globalization.CultureInfo(strCulture))
            If objInput IsNot Nothing Then InputLanguage.CurrentInputLanguage = objInput
        Catch ex As Exception
            ' A keyboard layout that is not installed leaves the current one.
        End Try
    End Sub

#End Region

#Region "Product Code And Attributes"

    ''' <summary>
    ''' The input mask of a product code: product_code_length characters (digits when
    ''' product_code_datatype is 1, Numeric, else letters or digits), all required unless
    ''' variable_length_code (then up to variable_product_code_length, else product_code_length);
    ''' a product of a line item with size and colour always has the fixed product_code_length (the
    ''' product box pads its code with zeros to that length). An item's code (without
    ''' blnWithSizeColor) may go on with its size and colour codes, "-" and up to 3 characters each,
    ''' as the SKU lists join them: those 8 places take any character and may stay empty.
    ''' </summary>
    Public Function GetProductCodeMask(Optional ByVal blnWithSizeColor As Boolean = False) As String
        Dim intLength As Integer = CInt(Val(GetSystemConfigurationValue("product_code_length")))
        Dim blnNumeric As Boolean = Val(GetSystemConfigurationValue("product_code_datatype")) = 1
        Dim blnVariable As Boolean = ConfigurationFlag("variable_length_code", False) AndAlso Not blnWithSizeColor
        If blnVariable AndAlso Val(GetSystemConfigurationValue("variable_product_code_length")) > 0 Then
            intLength = CInt(Val(GetSystemConfigurationValue("variable_product_code_length")))
        End If
        Dim strMask As String
        If blnVariable Then
            strMask = New String(IIf(blnNumeric, "9"c, "a"c), intLength)
        Else
            strMask = New String(IIf(blnNumeric, "0"c, "A"c), intLength)
        End If
        If Not blnWithSizeColor Then strMask &= New String("C"c, 8)
        Return strMask
    End Function

    ''' <summary>
    ''' Adds to dtData the product attributes named in strAttributes (comma separated captions of
    ''' the attribute selection) of the SKU in its column strKeyColumn, and returns it.
    ''' </summary>
    Public Function MergeProductAttribute(ByVal dtData As DataTable, ByVal strKeyColumn As String, ByVal strAttributes As String) As DataTable
        Return MergeAttributes(dtData, strKeyColumn, strAttributes, AttributeList(False), "Product_Item_ID")
    End Function

    ''' <summary>The same for data keyed by product (Product_ID).</summary>
    Public Function MergeProductBasedAttribute(ByVal dtData As DataTable, ByVal strKeyColumn As String, ByVal strAttributes As String) As DataTable
        Return MergeAttributes(dtData, strKeyColumn, strAttributes, AttributeList(True), "Product_ID")
    End Function

    Private Function AttributeList(ByVal blnProductBased As Boolean) As DataTable
        Dim enmKey As EnumHashTableKeyConstants = IIf(blnProductBased, EnumHashTableKeyConstants.GetProductBasedAttributeList, EnumHashTableKeyConstants.GetProductAttributeList)
        If gObjMyAppHashTable(enmKey.ToString) Is Nothing Then AddProductAttributeListToHashTable()
        Return CType(gObjMyAppHashTable(enmKey.ToString), DataTable)
    End Function

    Private Function MergeAttributes(ByVal dtData As DataTable, ByVal strKeyColumn As String, ByVal strAttributes As String, ByVal dtAttributes As DataTable, ByVal strAttributeKey As String) As DataTable
        If dtData Is Nothing OrElse String.IsNullOrEmpty(strAttributes) OrElse Not dtData.Columns.Contains(strKeyColumn) Then Return dtData
        Dim colNames As New List(Of String)
        For Each strName As String In strAttributes.Split(","c)
            strName = strName.Trim
            If strName <> "" AndAlso dtAttributes.Columns.Contains(strName) AndAlso Not colNames.Contains(strName) Then
                colNames.Add(strName)
                If Not dtData.Columns.Contains(strName) Then dtData.Columns.Add(strName, GetType(String))
            End If
        Next
        If colNames.Count = 0 Then Return dtData
        Dim objRows As New Dictionary(Of String, DataRow)
        For Each drAttribute As DataRow In dtAttributes.Rows
            Dim strKey As String = drAttribute(strAttributeKey).ToString
            If Not objRows.ContainsKey(strKey) Then objRows.Add(strKey, drAttribute)
        Next
        For Each drData As DataRow In dtData.Rows
            If drData.RowState = DataRowState.Deleted Then Continue For
            Dim drAttribute As DataRow = Nothing
            If objRows.TryGetValue(drData(strKeyColumn).ToString, drAttribute) Then
                For Each strName As String In colNames
                    drData(strName) = drAttribute(strName)
                Next
            End If
        Next
        Return dtData
    End Function

#End Region

#Region "Input Checks"

    ''' <summary>
    ''' Lets only digits (and, with blnAllowDecimal, one decimal point) into txt; control keys pass.
    ''' </summary>
    Public Sub NumericInput(ByVal e As KeyPressEventArgs, ByVal txt As TextBox, Optional ByVal blnAllowDecimal As Boolean = True)
        If Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Exit Sub
        If blnAllowDecimal AndAlso e.KeyChar = "."c AndAlso (Not txt.Text.Contains(".") OrElse txt.SelectedText.Contains(".")) Then Exit Sub
        e.Handled = True
    End Sub

    ''' <summary>Lets only letters and digits into txt; control keys pass.</summary>
    Public Sub AlphaNumericInput(ByVal e As KeyPressEventArgs, ByVal txt As TextBox)
        If Char.IsControl(e.KeyChar) OrElse Char.IsLetterOrDigit(e.KeyChar) Then Exit Sub
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Keeps a grid cell's new value only when it is a number (with decimals when blnAllowDecimal)
    ''' of at most intMaxDigits digits before the decimal point; else the cell keeps its old value.
    ''' </summary>
    Public Sub Input_ForGridCell(ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs, ByVal blnAllowDecimal As Boolean, ByVal intMaxDigits As Integer)
        If e.Value Is Nothing OrElse IsDBNull(e.Value) Then Exit Sub
        Dim strValue As String = e.Value.ToString.Trim
        Dim dblValue As Double
        If Not Double.TryParse(strValue, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, dblValue) Then
            e.Value = e.InitialValue
            Exit Sub
        End If
        If Not blnAllowDecimal AndAlso dblValue <> Math.Truncate(dblValue) Then
            e.Value = e.InitialValue
            Exit Sub
        End If
        If Math.Truncate(Math.Abs(dblValue)).ToString("0").Length > intMaxDigits Then
            e.Value = e.InitialValue
        End If
    End Sub

#End Region

#Region "Shops On The Main Window"

    Private Function MainWindow() As MDIParent1
        For Each objForm As Form In Application.OpenForms
            If TypeOf objForm Is MDIParent1 Then Return CType(objForm, MDIParent1)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Called when a screen comes up. A screen that works for one shop (blnShopScreen) shows the
    ''' main window's shop list at the user's shop to the users who may choose among shops (group
    ''' types 1 and 2, or no shop of their own); any other screen hides it.
    ''' </summary>
    Public Sub SetShopComboOnMDI(Optional ByVal blnShopScreen As Boolean = True)
        Dim objMDI As MDIParent1 = MainWindow()
        If objMDI Is Nothing OrElse gObjUserInfo Is Nothing Then Exit Sub
        If Not blnShopScreen Then
            objMDI.ddlShop.Visible = False
            Exit Sub
        End If
        For intIndex As Integer = 0 To objMDI.ddlShop.Items.Count - 1
            Dim objRow As DataRowView = TryCast(objMDI.ddlShop.Items(intIndex), DataRowView)
            If objRow IsNot Nothing AndAlso CInt(objRow("Shop ID")) = gObjUserInfo.ShopInfo.ShopID Then
                If objMDI.ddlShop.SelectedIndex <> intIndex Then objMDI.ddlShop.SelectedIndex = intIndex
                Exit For
            End If
        Next
        objMDI.ddlShop.Visible = gObjUserInfo.GroupInfo.GroupType = 1 OrElse gObjUserInfo.GroupInfo.GroupType = 2 OrElse gObjUserInfo.ShopInfo.ShopID = 0
    End Sub

    ''' <summary>
    ''' Shop access on a screen's shop list (a uiListControl): the personal edition (Version 1)
    ''' works for one shop, so the list is hidden at its first shop; a user who works for the own
    ''' shop only (not group type 1 or 2) gets the list at that shop, locked; others choose freely.
    ''' </summary>
    Public Sub proEnableShops(ByVal lstShop As uiListControl)
        If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
            lstShop.Visible = False
            If lstShop.ListItem.Items.Count > 0 Then lstShop.ListItem.SelectedIndex = 0
        ElseIf gObjUserInfo IsNot Nothing AndAlso gObjUserInfo.ShopInfo.ShopID <> 0 AndAlso gObjUserInfo.GroupInfo.GroupType <> 1 AndAlso gObjUserInfo.GroupInfo.GroupType <> 2 Then
            lstShop.ListItem.ClearSelected()
            lstShop.ListItem.SelectedValue = gObjUserInfo.ShopInfo.ShopID
            lstShop.Enabled = False
        Else
            lstShop.Enabled = True
        End If
    End Sub

#End Region

End Module
